<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_Result
    Inherits System.Windows.Forms.UserControl

    'Пользовательский элемент управления (UserControl) переопределяет метод Dispose для очистки списка компонентов.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного текста.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.tblMain = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblSum = New System.Windows.Forms.Label()
        Me.txtPrim = New System.Windows.Forms.TextBox()
        Me.txtShifr = New System.Windows.Forms.TextBox()
        Me.txtObjekt = New System.Windows.Forms.TextBox()
        Me.txtNaimen = New System.Windows.Forms.TextBox()
        Me.txtLot = New System.Windows.Forms.TextBox()
        Me.txtTitul = New System.Windows.Forms.TextBox()
        Me.grdVOR = New System.Windows.Forms.DataGridView()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.tblOsnova = New System.Windows.Forms.TableLayoutPanel()
        Me.cmbSoedName = New System.Windows.Forms.ComboBox()
        Me.tblEdit = New System.Windows.Forms.TableLayoutPanel()
        Me.txtSoedIzm = New System.Windows.Forms.TextBox()
        Me.txtSoedKol = New System.Windows.Forms.TextBox()
        Me.txtSoedEdinica = New System.Windows.Forms.TextBox()
        Me.txtSoedSumm = New System.Windows.Forms.TextBox()
        Me.txtSoedName = New System.Windows.Forms.TextBox()
        Me.btnSoed = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tblMain.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.grdVOR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.tblOsnova.SuspendLayout()
        Me.tblEdit.SuspendLayout()
        Me.SuspendLayout()
        '
        'tblMain
        '
        Me.tblMain.ColumnCount = 1
        Me.tblMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblMain.Controls.Add(Me.Panel1, 0, 0)
        Me.tblMain.Controls.Add(Me.grdVOR, 0, 1)
        Me.tblMain.Controls.Add(Me.Panel2, 0, 2)
        Me.tblMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblMain.Location = New System.Drawing.Point(0, 0)
        Me.tblMain.Name = "tblMain"
        Me.tblMain.RowCount = 3
        Me.tblMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 165.0!))
        Me.tblMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tblMain.Size = New System.Drawing.Size(535, 526)
        Me.tblMain.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblSum)
        Me.Panel1.Controls.Add(Me.txtPrim)
        Me.Panel1.Controls.Add(Me.txtShifr)
        Me.Panel1.Controls.Add(Me.txtObjekt)
        Me.Panel1.Controls.Add(Me.txtNaimen)
        Me.Panel1.Controls.Add(Me.txtLot)
        Me.Panel1.Controls.Add(Me.txtTitul)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(529, 159)
        Me.Panel1.TabIndex = 2
        '
        'lblSum
        '
        Me.lblSum.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSum.AutoSize = True
        Me.lblSum.Location = New System.Drawing.Point(316, 110)
        Me.lblSum.Name = "lblSum"
        Me.lblSum.Size = New System.Drawing.Size(78, 13)
        Me.lblSum.TabIndex = 6
        Me.lblSum.Text = "Общая сумма"
        '
        'txtPrim
        '
        Me.txtPrim.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPrim.Location = New System.Drawing.Point(3, 133)
        Me.txtPrim.Name = "txtPrim"
        Me.txtPrim.Size = New System.Drawing.Size(523, 20)
        Me.txtPrim.TabIndex = 5
        Me.txtPrim.Text = "Примечание: Стоимость всех крепёжных элементов и прокладок должна быть включена по" &
    " всем пунктам, где требуется соединение фасонных частей и изделий"
        '
        'txtShifr
        '
        Me.txtShifr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtShifr.Location = New System.Drawing.Point(3, 107)
        Me.txtShifr.Name = "txtShifr"
        Me.txtShifr.Size = New System.Drawing.Size(307, 20)
        Me.txtShifr.TabIndex = 4
        Me.txtShifr.Text = "Шифр объекта:"
        '
        'txtObjekt
        '
        Me.txtObjekt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtObjekt.Location = New System.Drawing.Point(3, 81)
        Me.txtObjekt.Name = "txtObjekt"
        Me.txtObjekt.Size = New System.Drawing.Size(523, 20)
        Me.txtObjekt.TabIndex = 3
        Me.txtObjekt.Text = "Имя локальной сметы"
        '
        'txtNaimen
        '
        Me.txtNaimen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNaimen.Location = New System.Drawing.Point(3, 55)
        Me.txtNaimen.Name = "txtNaimen"
        Me.txtNaimen.Size = New System.Drawing.Size(523, 20)
        Me.txtNaimen.TabIndex = 2
        Me.txtNaimen.Text = "Объект"
        '
        'txtLot
        '
        Me.txtLot.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLot.Location = New System.Drawing.Point(3, 29)
        Me.txtLot.Name = "txtLot"
        Me.txtLot.Size = New System.Drawing.Size(523, 20)
        Me.txtLot.TabIndex = 1
        Me.txtLot.Text = "Наименование лота (тендера):"
        '
        'txtTitul
        '
        Me.txtTitul.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTitul.Location = New System.Drawing.Point(3, 3)
        Me.txtTitul.Name = "txtTitul"
        Me.txtTitul.Size = New System.Drawing.Size(523, 20)
        Me.txtTitul.TabIndex = 0
        Me.txtTitul.Text = "Ведомость"
        '
        'grdVOR
        '
        Me.grdVOR.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdVOR.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.grdVOR.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdVOR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdVOR.Location = New System.Drawing.Point(3, 168)
        Me.grdVOR.Name = "grdVOR"
        Me.grdVOR.RowHeadersWidth = 25
        Me.grdVOR.Size = New System.Drawing.Size(529, 255)
        Me.grdVOR.TabIndex = 1
        '
        'Panel2
        '
        Me.Panel2.AutoScroll = True
        Me.Panel2.Controls.Add(Me.tblOsnova)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 429)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(529, 94)
        Me.Panel2.TabIndex = 3
        '
        'tblOsnova
        '
        Me.tblOsnova.ColumnCount = 1
        Me.tblOsnova.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblOsnova.Controls.Add(Me.cmbSoedName, 0, 0)
        Me.tblOsnova.Controls.Add(Me.tblEdit, 0, 1)
        Me.tblOsnova.Dock = System.Windows.Forms.DockStyle.Left
        Me.tblOsnova.Location = New System.Drawing.Point(0, 0)
        Me.tblOsnova.Name = "tblOsnova"
        Me.tblOsnova.RowCount = 2
        Me.tblOsnova.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tblOsnova.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblOsnova.Size = New System.Drawing.Size(428, 94)
        Me.tblOsnova.TabIndex = 1
        '
        'cmbSoedName
        '
        Me.cmbSoedName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmbSoedName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSoedName.FormattingEnabled = True
        Me.cmbSoedName.Location = New System.Drawing.Point(3, 3)
        Me.cmbSoedName.Name = "cmbSoedName"
        Me.cmbSoedName.Size = New System.Drawing.Size(422, 21)
        Me.cmbSoedName.TabIndex = 2
        '
        'tblEdit
        '
        Me.tblEdit.ColumnCount = 7
        Me.tblEdit.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblEdit.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblEdit.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.tblEdit.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.tblEdit.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.tblEdit.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.tblEdit.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 182.0!))
        Me.tblEdit.Controls.Add(Me.txtSoedIzm, 3, 0)
        Me.tblEdit.Controls.Add(Me.txtSoedKol, 4, 0)
        Me.tblEdit.Controls.Add(Me.txtSoedEdinica, 5, 0)
        Me.tblEdit.Controls.Add(Me.txtSoedSumm, 6, 0)
        Me.tblEdit.Controls.Add(Me.txtSoedName, 2, 0)
        Me.tblEdit.Controls.Add(Me.btnSoed, 1, 0)
        Me.tblEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblEdit.Location = New System.Drawing.Point(3, 28)
        Me.tblEdit.Name = "tblEdit"
        Me.tblEdit.RowCount = 1
        Me.tblEdit.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.tblEdit.Size = New System.Drawing.Size(422, 63)
        Me.tblEdit.TabIndex = 0
        '
        'txtSoedIzm
        '
        Me.txtSoedIzm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSoedIzm.Location = New System.Drawing.Point(93, 3)
        Me.txtSoedIzm.Multiline = True
        Me.txtSoedIzm.Name = "txtSoedIzm"
        Me.txtSoedIzm.Size = New System.Drawing.Size(44, 57)
        Me.txtSoedIzm.TabIndex = 10
        Me.txtSoedIzm.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSoedKol
        '
        Me.txtSoedKol.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSoedKol.Location = New System.Drawing.Point(143, 3)
        Me.txtSoedKol.Multiline = True
        Me.txtSoedKol.Name = "txtSoedKol"
        Me.txtSoedKol.Size = New System.Drawing.Size(44, 57)
        Me.txtSoedKol.TabIndex = 7
        Me.txtSoedKol.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSoedEdinica
        '
        Me.txtSoedEdinica.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSoedEdinica.Location = New System.Drawing.Point(193, 3)
        Me.txtSoedEdinica.Multiline = True
        Me.txtSoedEdinica.Name = "txtSoedEdinica"
        Me.txtSoedEdinica.Size = New System.Drawing.Size(44, 57)
        Me.txtSoedEdinica.TabIndex = 9
        Me.txtSoedEdinica.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSoedSumm
        '
        Me.txtSoedSumm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSoedSumm.Location = New System.Drawing.Point(243, 3)
        Me.txtSoedSumm.Multiline = True
        Me.txtSoedSumm.Name = "txtSoedSumm"
        Me.txtSoedSumm.Size = New System.Drawing.Size(176, 57)
        Me.txtSoedSumm.TabIndex = 8
        Me.txtSoedSumm.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSoedName
        '
        Me.txtSoedName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSoedName.Location = New System.Drawing.Point(43, 3)
        Me.txtSoedName.Multiline = True
        Me.txtSoedName.Name = "txtSoedName"
        Me.txtSoedName.Size = New System.Drawing.Size(44, 57)
        Me.txtSoedName.TabIndex = 11
        '
        'btnSoed
        '
        Me.btnSoed.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnSoed.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnSoed.Location = New System.Drawing.Point(23, 3)
        Me.btnSoed.Name = "btnSoed"
        Me.btnSoed.Size = New System.Drawing.Size(14, 57)
        Me.btnSoed.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.btnSoed, "Объединить выбранные строки в одну")
        Me.btnSoed.UseVisualStyleBackColor = False
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.InitialDelay = 250
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ReshowDelay = 100
        '
        'UC_Result
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tblMain)
        Me.Name = "UC_Result"
        Me.Size = New System.Drawing.Size(535, 526)
        Me.tblMain.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.grdVOR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.tblOsnova.ResumeLayout(False)
        Me.tblEdit.ResumeLayout(False)
        Me.tblEdit.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tblMain As TableLayoutPanel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents txtPrim As TextBox
    Friend WithEvents txtShifr As TextBox
    Friend WithEvents txtObjekt As TextBox
    Friend WithEvents txtNaimen As TextBox
    Friend WithEvents txtLot As TextBox
    Friend WithEvents txtTitul As TextBox
    Friend WithEvents grdVOR As DataGridView
    Friend WithEvents lblSum As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents tblEdit As TableLayoutPanel
    Friend WithEvents cmbSoedName As ComboBox
    Friend WithEvents txtSoedKol As TextBox
    Friend WithEvents txtSoedEdinica As TextBox
    Friend WithEvents txtSoedSumm As TextBox
    Friend WithEvents txtSoedIzm As TextBox
    Friend WithEvents tblOsnova As TableLayoutPanel
    Friend WithEvents txtSoedName As TextBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents btnSoed As Button
End Class
