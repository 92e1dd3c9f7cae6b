''' <summary>
''' The program's database: the data file loaded into a DataSet, and the number of the
''' current print.
''' </summary>
Public Class clsCommDB

    Public mdsDB As New DataSet
    ''' <summary>The number of the current print: 1, 2, 3 … 999, then 1 again.</summary>
    Public mintPrintSEQ_999 As Integer

    Public Sub New(ByVal strFile As String)
        mdsDB.ReadXml(strFile)
    End Sub

    ''' <summary>Takes the next print number.</summary>
    Public Sub subPrintSEQ_Up()
        mintPrintSEQ_999 = mintPrintSEQ_999 Mod 999 + 1
    End Sub

End Class
