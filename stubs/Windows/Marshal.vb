' Заглушка System.Runtime.InteropServices.Marshal для машин без COM: Mono бросает исключение для
' любого объекта, который не является COM-объектом, а у заглушки Excel освобождать нечего.
Namespace Global.System.Runtime.InteropServices

    Public NotInheritable Class Marshal
        Public Shared Function ReleaseComObject(o As Object) As Integer
            Return 0
        End Function
    End Class

End Namespace
