Partial Class F_Convert
    Inherits System.Windows.Forms.Form

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_Convert))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsOpen = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnConvertData = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsCopy = New System.Windows.Forms.ToolStripButton()
        Me.tsCut = New System.Windows.Forms.ToolStripButton()
        Me.tsPaste = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsUndo = New System.Windows.Forms.ToolStripButton()
        Me.tsRedo = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsSSort = New System.Windows.Forms.ToolStripButton()
        Me.tsUp = New System.Windows.Forms.ToolStripButton()
        Me.tsDown = New System.Windows.Forms.ToolStripButton()
        Me.tsAdd = New System.Windows.Forms.ToolStripButton()
        Me.tsDel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsExcel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton7 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton8 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton9 = New System.Windows.Forms.ToolStripButton()
        Me.cmbTab = New System.Windows.Forms.ToolStripComboBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tsProgress = New System.Windows.Forms.ToolStripProgressBar()
        Me.tsReport = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.grdOpen = New System.Windows.Forms.DataGridView()
        Me.colCheck = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.tabJornal = New System.Windows.Forms.TabPage()
        Me.rtfReport = New System.Windows.Forms.RichTextBox()
        Me.tabSetting = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.lblPuth = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.grdSample = New System.Windows.Forms.DataGridView()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblList = New System.Windows.Forms.Label()
        Me.numS6 = New System.Windows.Forms.NumericUpDown()
        Me.numS5 = New System.Windows.Forms.NumericUpDown()
        Me.numS4 = New System.Windows.Forms.NumericUpDown()
        Me.numS3 = New System.Windows.Forms.NumericUpDown()
        Me.numS2 = New System.Windows.Forms.NumericUpDown()
        Me.numS1 = New System.Windows.Forms.NumericUpDown()
        Me.txtS6 = New System.Windows.Forms.TextBox()
        Me.txtS5 = New System.Windows.Forms.TextBox()
        Me.txtS4 = New System.Windows.Forms.TextBox()
        Me.txtS3 = New System.Windows.Forms.TextBox()
        Me.txtS2 = New System.Windows.Forms.TextBox()
        Me.txtS1 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtPrim = New System.Windows.Forms.TextBox()
        Me.txtObject = New System.Windows.Forms.TextBox()
        Me.txtNaimen = New System.Windows.Forms.TextBox()
        Me.txtLot = New System.Windows.Forms.TextBox()
        Me.txtTitul = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.cmbFontExcel = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.numFontSizeExcel = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.cmbFont = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.numFontSize = New System.Windows.Forms.NumericUpDown()
        Me.lblFontSample = New System.Windows.Forms.Label()
        Me.tabDictionary = New System.Windows.Forms.TabPage()
        Me.grdKoef = New System.Windows.Forms.DataGridView()
        Me.tabZnak = New System.Windows.Forms.TabPage()
        Me.grdZnak = New System.Windows.Forms.DataGridView()
        Me.tabView = New System.Windows.Forms.TabPage()
        Me.rtfView = New System.Windows.Forms.RichTextBox()
        Me.tabResult = New System.Windows.Forms.TabControl()
        Me.tabSvodka = New System.Windows.Forms.TabPage()
        Me.grdSvodka = New System.Windows.Forms.DataGridView()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFormula = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSved = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSnaim = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSodjekt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSlocal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSshifr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSprim = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSPuth = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.grdOpen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabJornal.SuspendLayout()
        Me.tabSetting.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.grdSample, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.numS6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numS5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numS4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numS3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numS2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numS1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.numFontSizeExcel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        CType(Me.numFontSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDictionary.SuspendLayout()
        CType(Me.grdKoef, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabZnak.SuspendLayout()
        CType(Me.grdZnak, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabView.SuspendLayout()
        Me.tabResult.SuspendLayout()
        Me.tabSvodka.SuspendLayout()
        CType(Me.grdSvodka, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsOpen, Me.ToolStripButton1, Me.ToolStripSeparator3, Me.btnConvertData, Me.ToolStripButton2, Me.ToolStripSeparator1, Me.ToolStripButton4, Me.ToolStripButton5, Me.ToolStripButton6, Me.ToolStripSeparator5, Me.tsCopy, Me.tsCut, Me.tsPaste, Me.ToolStripSeparator2, Me.tsUndo, Me.tsRedo, Me.ToolStripSeparator7, Me.tsSSort, Me.tsUp, Me.tsDown, Me.tsAdd, Me.tsDel, Me.ToolStripSeparator6, Me.tsExcel, Me.ToolStripSeparator4, Me.ToolStripButton3, Me.ToolStripButton7, Me.ToolStripButton8, Me.ToolStripButton9, Me.cmbTab})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1364, 55)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsOpen
        '
        Me.tsOpen.AutoSize = False
        Me.tsOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsOpen.Image = CType(resources.GetObject("tsOpen.Image"), System.Drawing.Image)
        Me.tsOpen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsOpen.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.tsOpen.Name = "tsOpen"
        Me.tsOpen.Size = New System.Drawing.Size(50, 50)
        Me.tsOpen.Text = "Выбрать документ"
        Me.tsOpen.ToolTipText = resources.GetString("tsOpen.ToolTipText")
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.AutoSize = False
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(50, 50)
        Me.ToolStripButton1.Text = "Сохранить"
        Me.ToolStripButton1.ToolTipText = "Сохраняет результат обработки, исходные документы затронуты не будут."&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"Потому " &
    "что размер фильтров для обработки увеличивается и как следствие время обработки."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 55)
        '
        'btnConvertData
        '
        Me.btnConvertData.AutoSize = False
        Me.btnConvertData.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnConvertData.Image = CType(resources.GetObject("btnConvertData.Image"), System.Drawing.Image)
        Me.btnConvertData.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnConvertData.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnConvertData.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.btnConvertData.Name = "btnConvertData"
        Me.btnConvertData.Size = New System.Drawing.Size(50, 50)
        Me.btnConvertData.Text = "Проверить единицы"
        Me.btnConvertData.ToolTipText = "Если после открытия документов были добавлены значения в словарь, то при нажатии" &
    " данной кнопки будет заново проверена только активная таблица ведомостей. Особенно" &
    " полезна при начальном наборе словаря"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.AutoSize = False
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(50, 50)
        Me.ToolStripButton2.Text = "Найти"
        Me.ToolStripButton2.ToolTipText = "Поиск и замена значений в рабочей (расположенной справа) активной таблице"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 55)
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.AutoSize = False
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(50, 50)
        Me.ToolStripButton4.Text = "Показать только правую часть"
        Me.ToolStripButton4.ToolTipText = "Раскроет на полный экран таблицу, расположенную справа."
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.AutoSize = False
        Me.ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton5.Image = CType(resources.GetObject("ToolStripButton5.Image"), System.Drawing.Image)
        Me.ToolStripButton5.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton5.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Size = New System.Drawing.Size(53, 50)
        Me.ToolStripButton5.Text = "Восстановить"
        Me.ToolStripButton5.ToolTipText = "Восстановит деление экрана на две части"
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.AutoSize = False
        Me.ToolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton6.Image = CType(resources.GetObject("ToolStripButton6.Image"), System.Drawing.Image)
        Me.ToolStripButton6.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton6.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.ToolStripButton6.Name = "ToolStripButton6"
        Me.ToolStripButton6.Size = New System.Drawing.Size(50, 50)
        Me.ToolStripButton6.Text = "Показать только левую часть"
        Me.ToolStripButton6.ToolTipText = "Раскроет на полный экран таблицу, расположенную слева."
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 55)
        '
        'tsCopy
        '
        Me.tsCopy.AutoSize = False
        Me.tsCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsCopy.Image = CType(resources.GetObject("tsCopy.Image"), System.Drawing.Image)
        Me.tsCopy.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsCopy.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.tsCopy.Name = "tsCopy"
        Me.tsCopy.Size = New System.Drawing.Size(50, 50)
        Me.tsCopy.Text = "Копировать (Ctrl+C)"
        Me.tsCopy.ToolTipText = "Копировать (Ctrl+C). Копирует выбранные данные по всей программе"
        '
        'tsCut
        '
        Me.tsCut.AutoSize = False
        Me.tsCut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsCut.Image = CType(resources.GetObject("tsCut.Image"), System.Drawing.Image)
        Me.tsCut.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsCut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsCut.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.tsCut.Name = "tsCut"
        Me.tsCut.Size = New System.Drawing.Size(50, 50)
        Me.tsCut.Text = "Вырезать (Ctrl+X)"
        '
        'tsPaste
        '
        Me.tsPaste.AutoSize = False
        Me.tsPaste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsPaste.Image = CType(resources.GetObject("tsPaste.Image"), System.Drawing.Image)
        Me.tsPaste.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsPaste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsPaste.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.tsPaste.Name = "tsPaste"
        Me.tsPaste.Size = New System.Drawing.Size(50, 50)
        Me.tsPaste.Text = "Вставить (Ctrl+V)"
        Me.tsPaste.ToolTipText = "Вставить (Ctrl+V). Вставляет текст в рабочую таблицу (справа) и в текстовые строк" &
    "и, так как изменять исходные документы не допустимо"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 55)
        '
        'tsUndo
        '
        Me.tsUndo.AutoSize = False
        Me.tsUndo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsUndo.Image = My.Resources.Resources.TUndo
        Me.tsUndo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsUndo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsUndo.Name = "tsUndo"
        Me.tsUndo.Size = New System.Drawing.Size(52, 52)
        Me.tsUndo.Text = "Отменить (Ctrl+Z)"
        Me.tsUndo.ToolTipText = "Отменить (Ctrl+Z). Откат изменений, работает по рабочим таблицам (справа)"
        '
        'tsRedo
        '
        Me.tsRedo.AutoSize = False
        Me.tsRedo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsRedo.Image = My.Resources.Resources.URedo
        Me.tsRedo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsRedo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsRedo.Name = "tsRedo"
        Me.tsRedo.Size = New System.Drawing.Size(52, 52)
        Me.tsRedo.Text = "Вернуть (Ctrl+H)"
        Me.tsRedo.ToolTipText = "Вернуть (Ctrl+H). Возврат изменений, работает по рабочим таблицам (справа)"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 55)
        '
        'tsSSort
        '
        Me.tsSSort.AutoSize = False
        Me.tsSSort.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsSSort.Enabled = False
        Me.tsSSort.Image = My.Resources.Resources.Sort
        Me.tsSSort.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsSSort.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsSSort.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.tsSSort.Name = "tsSSort"
        Me.tsSSort.Size = New System.Drawing.Size(52, 50)
        Me.tsSSort.Text = "Изменить порядок вкладок"
        Me.tsSSort.ToolTipText = "Изменить порядок вкладок так как они располагаются в таблице ""Сводка"". Порядок вк" &
    "ладок влияет на расположение их в Excel."
        '
        'tsUp
        '
        Me.tsUp.AutoSize = False
        Me.tsUp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsUp.Image = My.Resources.Resources.Вверх
        Me.tsUp.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsUp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsUp.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.tsUp.Name = "tsUp"
        Me.tsUp.Size = New System.Drawing.Size(50, 50)
        Me.tsUp.Text = "Переместить строку выше"
        Me.tsUp.ToolTipText = "Переместить строку выше. Для перемещения необходимо выбрать строку полностью, то " &
    "есть шелкнуть на на вертикальную шапку, так же как и при удалении строки в Excel"
        '
        'tsDown
        '
        Me.tsDown.AutoSize = False
        Me.tsDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsDown.Image = My.Resources.Resources.Вниз
        Me.tsDown.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsDown.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.tsDown.Name = "tsDown"
        Me.tsDown.Size = New System.Drawing.Size(50, 50)
        Me.tsDown.Text = "Переместить строку ниже"
        Me.tsDown.ToolTipText = "Переместить строку ниже. Для перемещения необходимо выбрать строку полностью, то " &
    "есть шелкнуть на на вертикальную шапку, так же как и при удалении строки в Excel"
        '
        'tsAdd
        '
        Me.tsAdd.AutoSize = False
        Me.tsAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsAdd.Image = My.Resources.Resources.Plus
        Me.tsAdd.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsAdd.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.tsAdd.Name = "tsAdd"
        Me.tsAdd.Size = New System.Drawing.Size(50, 50)
        Me.tsAdd.Text = "Встатить строку в текушую позицию"
        '
        'tsDel
        '
        Me.tsDel.AutoSize = False
        Me.tsDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsDel.Image = My.Resources.Resources.Minus
        Me.tsDel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsDel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsDel.Name = "tsDel"
        Me.tsDel.Size = New System.Drawing.Size(50, 50)
        Me.tsDel.Text = "Удалить выделенные строки"
        Me.tsDel.ToolTipText = "Удалить выделенные строки. Для удаления необходимо выбрать строку полностью, то е" &
    "сть шелкнуть на на вертикальную шапку, так же как и при удалении строки в Excel"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 55)
        '
        'tsExcel
        '
        Me.tsExcel.AutoSize = False
        Me.tsExcel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsExcel.Image = CType(resources.GetObject("tsExcel.Image"), System.Drawing.Image)
        Me.tsExcel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsExcel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsExcel.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.tsExcel.Name = "tsExcel"
        Me.tsExcel.Size = New System.Drawing.Size(52, 50)
        Me.tsExcel.Text = "Выгрузить в Excel"
        Me.tsExcel.ToolTipText = "Отправка в Excel открытых таблиц."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 55)
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.AutoSize = False
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(50, 50)
        Me.ToolStripButton3.Text = "Справка"
        Me.ToolStripButton3.ToolTipText = "Вызов справки по программе"
        '
        'ToolStripButton7
        '
        Me.ToolStripButton7.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton7.AutoSize = False
        Me.ToolStripButton7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton7.Image = CType(resources.GetObject("ToolStripButton7.Image"), System.Drawing.Image)
        Me.ToolStripButton7.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton7.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton7.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.ToolStripButton7.Name = "ToolStripButton7"
        Me.ToolStripButton7.Size = New System.Drawing.Size(50, 50)
        Me.ToolStripButton7.Text = "Посетить сайт разработчика"
        '
        'ToolStripButton8
        '
        Me.ToolStripButton8.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton8.AutoSize = False
        Me.ToolStripButton8.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton8.Image = CType(resources.GetObject("ToolStripButton8.Image"), System.Drawing.Image)
        Me.ToolStripButton8.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton8.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton8.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.ToolStripButton8.Name = "ToolStripButton8"
        Me.ToolStripButton8.Size = New System.Drawing.Size(52, 50)
        Me.ToolStripButton8.Text = "Написать разработчику"
        '
        'ToolStripButton9
        '
        Me.ToolStripButton9.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton9.AutoSize = False
        Me.ToolStripButton9.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton9.Image = CType(resources.GetObject("ToolStripButton9.Image"), System.Drawing.Image)
        Me.ToolStripButton9.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton9.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton9.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.ToolStripButton9.Name = "ToolStripButton9"
        Me.ToolStripButton9.Size = New System.Drawing.Size(52, 52)
        Me.ToolStripButton9.Text = "Посетить канал"
        '
        'cmbTab
        '
        Me.cmbTab.AutoSize = False
        Me.cmbTab.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTab.Name = "cmbTab"
        Me.cmbTab.Size = New System.Drawing.Size(50, 23)
        Me.cmbTab.ToolTipText = "Список служит для быстрой навигации. Это быстрее чем перебирать вкладки"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.AutoSize = False
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsProgress, Me.tsReport})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 431)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1364, 30)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tsProgress
        '
        Me.tsProgress.Name = "tsProgress"
        Me.tsProgress.Size = New System.Drawing.Size(200, 24)
        Me.tsProgress.Visible = False
        '
        'tsReport
        '
        Me.tsReport.Name = "tsReport"
        Me.tsReport.Size = New System.Drawing.Size(27, 25)
        Me.tsReport.Text = "____"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 55)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TabControl1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.tabResult)
        Me.SplitContainer1.Size = New System.Drawing.Size(1364, 376)
        Me.SplitContainer1.SplitterDistance = 666
        Me.SplitContainer1.TabIndex = 2
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.tabJornal)
        Me.TabControl1.Controls.Add(Me.tabSetting)
        Me.TabControl1.Controls.Add(Me.tabDictionary)
        Me.TabControl1.Controls.Add(Me.tabZnak)
        Me.TabControl1.Controls.Add(Me.tabView)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.ItemSize = New System.Drawing.Size(98, 30)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(666, 376)
        Me.TabControl1.TabIndex = 3
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.grdOpen)
        Me.TabPage1.Location = New System.Drawing.Point(4, 34)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(658, 338)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Рабочая таблица"
        Me.TabPage1.ToolTipText = "Тут открывается исходная таблица и если слева установлена галочка, то данная стро" &
    "ка будет обработана."
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'grdOpen
        '
        Me.grdOpen.AllowUserToAddRows = False
        Me.grdOpen.AllowUserToDeleteRows = False
        Me.grdOpen.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.grdOpen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdOpen.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCheck})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdOpen.DefaultCellStyle = DataGridViewCellStyle1
        Me.grdOpen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdOpen.Location = New System.Drawing.Point(3, 3)
        Me.grdOpen.Name = "grdOpen"
        Me.grdOpen.RowHeadersWidth = 25
        Me.grdOpen.Size = New System.Drawing.Size(652, 332)
        Me.grdOpen.TabIndex = 1
        '
        'colCheck
        '
        Me.colCheck.HeaderText = ""
        Me.colCheck.Name = "colCheck"
        Me.colCheck.Width = 25
        '
        'tabJornal
        '
        Me.tabJornal.Controls.Add(Me.rtfReport)
        Me.tabJornal.Location = New System.Drawing.Point(4, 34)
        Me.tabJornal.Name = "tabJornal"
        Me.tabJornal.Padding = New System.Windows.Forms.Padding(3)
        Me.tabJornal.Size = New System.Drawing.Size(658, 338)
        Me.tabJornal.TabIndex = 1
        Me.tabJornal.Text = "Журнал"
        Me.tabJornal.ToolTipText = "Тут выводится различная информация о ходе работы программы, а так же ошибки и пре" &
    "дупреждения если таковые имели место быть."
        Me.tabJornal.UseVisualStyleBackColor = True
        '
        'rtfReport
        '
        Me.rtfReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtfReport.Location = New System.Drawing.Point(3, 3)
        Me.rtfReport.Name = "rtfReport"
        Me.rtfReport.Size = New System.Drawing.Size(652, 332)
        Me.rtfReport.TabIndex = 0
        Me.rtfReport.Text = ""
        '
        'tabSetting
        '
        Me.tabSetting.AutoScroll = True
        Me.tabSetting.Controls.Add(Me.GroupBox4)
        Me.tabSetting.Controls.Add(Me.GroupBox5)
        Me.tabSetting.Controls.Add(Me.GroupBox3)
        Me.tabSetting.Controls.Add(Me.GroupBox2)
        Me.tabSetting.Controls.Add(Me.GroupBox1)
        Me.tabSetting.Location = New System.Drawing.Point(4, 34)
        Me.tabSetting.Name = "tabSetting"
        Me.tabSetting.Size = New System.Drawing.Size(658, 338)
        Me.tabSetting.TabIndex = 2
        Me.tabSetting.Text = "Настройки"
        Me.tabSetting.ToolTipText = "Настройки внешнего вида программы, значения по умолчанию для выходных таблиц, а т" &
    "ак же размер столбцов для экспорта в Excel"
        Me.tabSetting.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Button2)
        Me.GroupBox4.Controls.Add(Me.Button1)
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox4.Location = New System.Drawing.Point(0, 656)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(641, 50)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(605, 14)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(30, 30)
        Me.Button2.TabIndex = 6
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(569, 14)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(30, 30)
        Me.Button1.TabIndex = 5
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.lblPuth)
        Me.GroupBox5.Controls.Add(Me.Button3)
        Me.GroupBox5.Controls.Add(Me.Button4)
        Me.GroupBox5.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox5.Location = New System.Drawing.Point(0, 606)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(641, 50)
        Me.GroupBox5.TabIndex = 4
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Путь к базе данных"
        '
        'lblPuth
        '
        Me.lblPuth.AutoSize = True
        Me.lblPuth.Location = New System.Drawing.Point(0, 23)
        Me.lblPuth.Name = "lblPuth"
        Me.lblPuth.Size = New System.Drawing.Size(39, 13)
        Me.lblPuth.TabIndex = 9
        Me.lblPuth.Text = "Label4"
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(605, 14)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(30, 30)
        Me.Button3.TabIndex = 8
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.Location = New System.Drawing.Point(569, 14)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(30, 30)
        Me.Button4.TabIndex = 7
        Me.Button4.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.grdSample)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox3.Location = New System.Drawing.Point(0, 506)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(641, 100)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Настройки таблицы"
        '
        'grdSample
        '
        Me.grdSample.AllowUserToAddRows = False
        Me.grdSample.AllowUserToDeleteRows = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdSample.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdSample.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdSample.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column8, Me.Column9})
        Me.grdSample.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdSample.Location = New System.Drawing.Point(3, 16)
        Me.grdSample.Name = "grdSample"
        Me.grdSample.ReadOnly = True
        Me.grdSample.RowHeadersWidth = 25
        Me.grdSample.Size = New System.Drawing.Size(635, 81)
        Me.grdSample.TabIndex = 0
        '
        'Column4
        '
        Me.Column4.HeaderText = "Column4"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        '
        'Column5
        '
        Me.Column5.HeaderText = "Column5"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        '
        'Column6
        '
        Me.Column6.HeaderText = "Column6"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        '
        'Column7
        '
        Me.Column7.HeaderText = "Column7"
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        '
        'Column8
        '
        Me.Column8.HeaderText = "Column8"
        Me.Column8.Name = "Column8"
        Me.Column8.ReadOnly = True
        '
        'Column9
        '
        Me.Column9.HeaderText = "Column9"
        Me.Column9.Name = "Column9"
        Me.Column9.ReadOnly = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblList)
        Me.GroupBox2.Controls.Add(Me.numS6)
        Me.GroupBox2.Controls.Add(Me.numS5)
        Me.GroupBox2.Controls.Add(Me.numS4)
        Me.GroupBox2.Controls.Add(Me.numS3)
        Me.GroupBox2.Controls.Add(Me.numS2)
        Me.GroupBox2.Controls.Add(Me.numS1)
        Me.GroupBox2.Controls.Add(Me.txtS6)
        Me.GroupBox2.Controls.Add(Me.txtS5)
        Me.GroupBox2.Controls.Add(Me.txtS4)
        Me.GroupBox2.Controls.Add(Me.txtS3)
        Me.GroupBox2.Controls.Add(Me.txtS2)
        Me.GroupBox2.Controls.Add(Me.txtS1)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txtPrim)
        Me.GroupBox2.Controls.Add(Me.txtObject)
        Me.GroupBox2.Controls.Add(Me.txtNaimen)
        Me.GroupBox2.Controls.Add(Me.txtLot)
        Me.GroupBox2.Controls.Add(Me.txtTitul)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox2.Location = New System.Drawing.Point(0, 178)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(641, 328)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Настройки заголовков"
        '
        'lblList
        '
        Me.lblList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblList.Location = New System.Drawing.Point(0, 303)
        Me.lblList.Name = "lblList"
        Me.lblList.Size = New System.Drawing.Size(635, 22)
        Me.lblList.TabIndex = 18
        Me.lblList.Text = "Label4"
        Me.lblList.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'numS6
        '
        Me.numS6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.numS6.DecimalPlaces = 1
        Me.numS6.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.numS6.Location = New System.Drawing.Point(585, 279)
        Me.numS6.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.numS6.Minimum = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.numS6.Name = "numS6"
        Me.numS6.Size = New System.Drawing.Size(50, 20)
        Me.numS6.TabIndex = 17
        Me.numS6.Value = New Decimal(New Integer() {22, 0, 0, 0})
        '
        'numS5
        '
        Me.numS5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.numS5.DecimalPlaces = 1
        Me.numS5.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.numS5.Location = New System.Drawing.Point(585, 259)
        Me.numS5.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.numS5.Minimum = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.numS5.Name = "numS5"
        Me.numS5.Size = New System.Drawing.Size(50, 20)
        Me.numS5.TabIndex = 16
        Me.numS5.Value = New Decimal(New Integer() {17, 0, 0, 0})
        '
        'numS4
        '
        Me.numS4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.numS4.DecimalPlaces = 1
        Me.numS4.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.numS4.Location = New System.Drawing.Point(585, 239)
        Me.numS4.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.numS4.Minimum = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.numS4.Name = "numS4"
        Me.numS4.Size = New System.Drawing.Size(50, 20)
        Me.numS4.TabIndex = 15
        Me.numS4.Value = New Decimal(New Integer() {17, 0, 0, 0})
        '
        'numS3
        '
        Me.numS3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.numS3.DecimalPlaces = 1
        Me.numS3.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.numS3.Location = New System.Drawing.Point(585, 219)
        Me.numS3.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.numS3.Minimum = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.numS3.Name = "numS3"
        Me.numS3.Size = New System.Drawing.Size(50, 20)
        Me.numS3.TabIndex = 14
        Me.numS3.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'numS2
        '
        Me.numS2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.numS2.DecimalPlaces = 1
        Me.numS2.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.numS2.Location = New System.Drawing.Point(585, 199)
        Me.numS2.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.numS2.Minimum = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.numS2.Name = "numS2"
        Me.numS2.Size = New System.Drawing.Size(50, 20)
        Me.numS2.TabIndex = 13
        Me.numS2.Value = New Decimal(New Integer() {80, 0, 0, 0})
        '
        'numS1
        '
        Me.numS1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.numS1.DecimalPlaces = 1
        Me.numS1.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.numS1.Location = New System.Drawing.Point(585, 180)
        Me.numS1.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.numS1.Minimum = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.numS1.Name = "numS1"
        Me.numS1.Size = New System.Drawing.Size(50, 20)
        Me.numS1.TabIndex = 12
        Me.numS1.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'txtS6
        '
        Me.txtS6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtS6.Location = New System.Drawing.Point(3, 279)
        Me.txtS6.Name = "txtS6"
        Me.txtS6.Size = New System.Drawing.Size(576, 20)
        Me.txtS6.TabIndex = 11
        Me.txtS6.Text = "общая"
        '
        'txtS5
        '
        Me.txtS5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtS5.Location = New System.Drawing.Point(3, 259)
        Me.txtS5.Name = "txtS5"
        Me.txtS5.Size = New System.Drawing.Size(576, 20)
        Me.txtS5.TabIndex = 10
        Me.txtS5.Text = "за единицу"
        '
        'txtS4
        '
        Me.txtS4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtS4.Location = New System.Drawing.Point(3, 239)
        Me.txtS4.Name = "txtS4"
        Me.txtS4.Size = New System.Drawing.Size(576, 20)
        Me.txtS4.TabIndex = 9
        Me.txtS4.Text = "Кол-во"
        '
        'txtS3
        '
        Me.txtS3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtS3.Location = New System.Drawing.Point(3, 219)
        Me.txtS3.Name = "txtS3"
        Me.txtS3.Size = New System.Drawing.Size(576, 20)
        Me.txtS3.TabIndex = 8
        Me.txtS3.Text = "Ед. изм."
        '
        'txtS2
        '
        Me.txtS2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtS2.Location = New System.Drawing.Point(3, 199)
        Me.txtS2.Name = "txtS2"
        Me.txtS2.Size = New System.Drawing.Size(576, 20)
        Me.txtS2.TabIndex = 7
        Me.txtS2.Text = "Наименование видов работ и основные технические параметры оборудования или матери" &
    "алов"
        '
        'txtS1
        '
        Me.txtS1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtS1.Location = New System.Drawing.Point(3, 179)
        Me.txtS1.Name = "txtS1"
        Me.txtS1.Size = New System.Drawing.Size(576, 20)
        Me.txtS1.TabIndex = 6
        Me.txtS1.Text = "№№"
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label3.Location = New System.Drawing.Point(3, 156)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(635, 23)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Столбцы таблицы"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPrim
        '
        Me.txtPrim.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtPrim.Location = New System.Drawing.Point(3, 96)
        Me.txtPrim.Multiline = True
        Me.txtPrim.Name = "txtPrim"
        Me.txtPrim.Size = New System.Drawing.Size(635, 60)
        Me.txtPrim.TabIndex = 4
        Me.txtPrim.Text = "Примечание: Стоимость всех крепёжных элементов и прокладок должна быть включена по" &
    " всем пунктам, где требуется соединение фасонных частей и изделий"
        '
        'txtObject
        '
        Me.txtObject.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtObject.Location = New System.Drawing.Point(3, 76)
        Me.txtObject.Name = "txtObject"
        Me.txtObject.Size = New System.Drawing.Size(635, 20)
        Me.txtObject.TabIndex = 3
        '
        'txtNaimen
        '
        Me.txtNaimen.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtNaimen.Location = New System.Drawing.Point(3, 56)
        Me.txtNaimen.Name = "txtNaimen"
        Me.txtNaimen.Size = New System.Drawing.Size(635, 20)
        Me.txtNaimen.TabIndex = 2
        Me.txtNaimen.Text = "Объект: "
        '
        'txtLot
        '
        Me.txtLot.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtLot.Location = New System.Drawing.Point(3, 36)
        Me.txtLot.Name = "txtLot"
        Me.txtLot.Size = New System.Drawing.Size(635, 20)
        Me.txtLot.TabIndex = 1
        Me.txtLot.Text = "Наименование лота (тендера): "
        '
        'txtTitul
        '
        Me.txtTitul.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtTitul.Location = New System.Drawing.Point(3, 16)
        Me.txtTitul.Name = "txtTitul"
        Me.txtTitul.Size = New System.Drawing.Size(635, 20)
        Me.txtTitul.TabIndex = 0
        Me.txtTitul.Text = "Ведомость объемов работ № "
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox7)
        Me.GroupBox1.Controls.Add(Me.GroupBox6)
        Me.GroupBox1.Controls.Add(Me.lblFontSample)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(641, 178)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Настройки текста"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.cmbFontExcel)
        Me.GroupBox7.Controls.Add(Me.Label4)
        Me.GroupBox7.Controls.Add(Me.Label5)
        Me.GroupBox7.Controls.Add(Me.numFontSizeExcel)
        Me.GroupBox7.Location = New System.Drawing.Point(6, 98)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(199, 73)
        Me.GroupBox7.TabIndex = 6
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Текст в Excel"
        '
        'cmbFontExcel
        '
        Me.cmbFontExcel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFontExcel.FormattingEnabled = True
        Me.cmbFontExcel.Location = New System.Drawing.Point(53, 18)
        Me.cmbFontExcel.Name = "cmbFontExcel"
        Me.cmbFontExcel.Size = New System.Drawing.Size(140, 21)
        Me.cmbFontExcel.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 21)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Шрифт"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 47)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Размер шрифта"
        '
        'numFontSizeExcel
        '
        Me.numFontSizeExcel.DecimalPlaces = 1
        Me.numFontSizeExcel.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.numFontSizeExcel.Location = New System.Drawing.Point(100, 45)
        Me.numFontSizeExcel.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.numFontSizeExcel.Name = "numFontSizeExcel"
        Me.numFontSizeExcel.Size = New System.Drawing.Size(50, 20)
        Me.numFontSizeExcel.TabIndex = 2
        Me.numFontSizeExcel.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.cmbFont)
        Me.GroupBox6.Controls.Add(Me.Label1)
        Me.GroupBox6.Controls.Add(Me.Label2)
        Me.GroupBox6.Controls.Add(Me.numFontSize)
        Me.GroupBox6.Location = New System.Drawing.Point(6, 19)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(199, 73)
        Me.GroupBox6.TabIndex = 5
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Текст программы"
        '
        'cmbFont
        '
        Me.cmbFont.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFont.FormattingEnabled = True
        Me.cmbFont.Location = New System.Drawing.Point(53, 18)
        Me.cmbFont.Name = "cmbFont"
        Me.cmbFont.Size = New System.Drawing.Size(140, 21)
        Me.cmbFont.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Шрифт"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Размер шрифта"
        '
        'numFontSize
        '
        Me.numFontSize.DecimalPlaces = 1
        Me.numFontSize.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.numFontSize.Location = New System.Drawing.Point(100, 45)
        Me.numFontSize.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.numFontSize.Name = "numFontSize"
        Me.numFontSize.Size = New System.Drawing.Size(50, 20)
        Me.numFontSize.TabIndex = 2
        Me.numFontSize.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'lblFontSample
        '
        Me.lblFontSample.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFontSample.Location = New System.Drawing.Point(211, 16)
        Me.lblFontSample.Name = "lblFontSample"
        Me.lblFontSample.Size = New System.Drawing.Size(388, 147)
        Me.lblFontSample.TabIndex = 4
        Me.lblFontSample.Text = "Пример" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Sample" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "1 2 3 4 5"
        Me.lblFontSample.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabDictionary
        '
        Me.tabDictionary.Controls.Add(Me.grdKoef)
        Me.tabDictionary.Location = New System.Drawing.Point(4, 34)
        Me.tabDictionary.Name = "tabDictionary"
        Me.tabDictionary.Size = New System.Drawing.Size(658, 338)
        Me.tabDictionary.TabIndex = 3
        Me.tabDictionary.Text = "Единицы измерения"
        Me.tabDictionary.ToolTipText = "Словарь для замены единиц измерения и коэффициента пересчёта"
        Me.tabDictionary.UseVisualStyleBackColor = True
        '
        'grdKoef
        '
        Me.grdKoef.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdKoef.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdKoef.Location = New System.Drawing.Point(0, 0)
        Me.grdKoef.Name = "grdKoef"
        Me.grdKoef.RowHeadersWidth = 25
        Me.grdKoef.Size = New System.Drawing.Size(658, 338)
        Me.grdKoef.TabIndex = 0
        '
        'tabZnak
        '
        Me.tabZnak.Controls.Add(Me.grdZnak)
        Me.tabZnak.Location = New System.Drawing.Point(4, 34)
        Me.tabZnak.Name = "tabZnak"
        Me.tabZnak.Size = New System.Drawing.Size(658, 338)
        Me.tabZnak.TabIndex = 5
        Me.tabZnak.Text = "Поиск и замена"
        Me.tabZnak.ToolTipText = "Пока в разработке - не знаю что будет работать быстрее поиск части фразы и замена" &
    " либо заменять полностью содержимое ячейки."
        Me.tabZnak.UseVisualStyleBackColor = True
        '
        'grdZnak
        '
        Me.grdZnak.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdZnak.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdZnak.Location = New System.Drawing.Point(0, 0)
        Me.grdZnak.Name = "grdZnak"
        Me.grdZnak.RowHeadersWidth = 25
        Me.grdZnak.Size = New System.Drawing.Size(658, 338)
        Me.grdZnak.TabIndex = 1
        '
        'tabView
        '
        Me.tabView.Controls.Add(Me.rtfView)
        Me.tabView.Location = New System.Drawing.Point(4, 34)
        Me.tabView.Name = "tabView"
        Me.tabView.Size = New System.Drawing.Size(658, 338)
        Me.tabView.TabIndex = 4
        Me.tabView.Text = "Просмотр"
        Me.tabView.ToolTipText = "Если активировать данную вкладку то при переключении вкладок обработанных таблиц " &
    "тут будут загружаться исходные документы для сверки и доработки."
        Me.tabView.UseVisualStyleBackColor = True
        '
        'rtfView
        '
        Me.rtfView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtfView.Location = New System.Drawing.Point(0, 0)
        Me.rtfView.Name = "rtfView"
        Me.rtfView.Size = New System.Drawing.Size(658, 338)
        Me.rtfView.TabIndex = 0
        Me.rtfView.Text = ""
        '
        'tabResult
        '
        Me.tabResult.Controls.Add(Me.tabSvodka)
        Me.tabResult.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabResult.ItemSize = New System.Drawing.Size(150, 30)
        Me.tabResult.Location = New System.Drawing.Point(0, 0)
        Me.tabResult.Name = "tabResult"
        Me.tabResult.SelectedIndex = 0
        Me.tabResult.Size = New System.Drawing.Size(694, 376)
        Me.tabResult.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tabResult.TabIndex = 0
        '
        'tabSvodka
        '
        Me.tabSvodka.Controls.Add(Me.grdSvodka)
        Me.tabSvodka.Location = New System.Drawing.Point(4, 34)
        Me.tabSvodka.Name = "tabSvodka"
        Me.tabSvodka.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSvodka.Size = New System.Drawing.Size(686, 338)
        Me.tabSvodka.TabIndex = 0
        Me.tabSvodka.Text = "Сводка"
        Me.tabSvodka.ToolTipText = "Это сводная таблица, тут выписывается информация по открытым таблицам."
        Me.tabSvodka.UseVisualStyleBackColor = True
        '
        'grdSvodka
        '
        Me.grdSvodka.AllowUserToAddRows = False
        Me.grdSvodka.AllowUserToDeleteRows = False
        Me.grdSvodka.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdSvodka.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.grdSvodka.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdSvodka.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column3, Me.Column1, Me.Column2, Me.Column10, Me.colFormula, Me.colSved, Me.colSnaim, Me.colSodjekt, Me.colSlocal, Me.colSshifr, Me.colSprim, Me.colSPuth})
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdSvodka.DefaultCellStyle = DataGridViewCellStyle4
        Me.grdSvodka.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdSvodka.Location = New System.Drawing.Point(3, 3)
        Me.grdSvodka.Name = "grdSvodka"
        Me.grdSvodka.RowHeadersWidth = 25
        Me.grdSvodka.Size = New System.Drawing.Size(680, 332)
        Me.grdSvodka.TabIndex = 2
        '
        'Column3
        '
        Me.Column3.HeaderText = "Номер"
        Me.Column3.Name = "Column3"
        '
        'Column1
        '
        Me.Column1.HeaderText = "Наименование"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 300
        '
        'Column2
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.Format = "N2"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle5
        Me.Column2.HeaderText = "Стоимость"
        Me.Column2.Name = "Column2"
        '
        'Column10
        '
        Me.Column10.HeaderText = "Имя"
        Me.Column10.Name = "Column10"
        Me.Column10.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colFormula
        '
        Me.colFormula.HeaderText = "Формула"
        Me.colFormula.Name = "colFormula"
        Me.colFormula.ReadOnly = True
        Me.colFormula.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colFormula.Visible = False
        '
        'colSved
        '
        Me.colSved.HeaderText = "Ведомость"
        Me.colSved.Name = "colSved"
        Me.colSved.Visible = False
        '
        'colSnaim
        '
        Me.colSnaim.HeaderText = "Наименование"
        Me.colSnaim.Name = "colSnaim"
        Me.colSnaim.Visible = False
        '
        'colSodjekt
        '
        Me.colSodjekt.HeaderText = "Объект"
        Me.colSodjekt.Name = "colSodjekt"
        Me.colSodjekt.Visible = False
        '
        'colSlocal
        '
        Me.colSlocal.HeaderText = "Имя локальной сметы"
        Me.colSlocal.Name = "colSlocal"
        Me.colSlocal.Visible = False
        '
        'colSshifr
        '
        Me.colSshifr.HeaderText = "Шифр объекта"
        Me.colSshifr.Name = "colSshifr"
        Me.colSshifr.Visible = False
        '
        'colSprim
        '
        Me.colSprim.HeaderText = "Примечание"
        Me.colSprim.Name = "colSprim"
        Me.colSprim.Visible = False
        '
        'colSPuth
        '
        Me.colSPuth.HeaderText = "Имя файла"
        Me.colSPuth.Name = "colSPuth"
        '
        'F_Convert
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1364, 461)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "F_Convert"
        Me.Text = "Перевод РИК в Excel"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.grdOpen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabJornal.ResumeLayout(False)
        Me.tabSetting.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.grdSample, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.numS6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numS5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numS4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numS3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numS2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numS1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.numFontSizeExcel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.numFontSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDictionary.ResumeLayout(False)
        CType(Me.grdKoef, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabZnak.ResumeLayout(False)
        CType(Me.grdZnak, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabView.ResumeLayout(False)
        Me.tabResult.ResumeLayout(False)
        Me.tabSvodka.ResumeLayout(False)
        CType(Me.grdSvodka, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
