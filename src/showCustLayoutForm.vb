Imports System.Xml
Public Class showCustLayoutForm

    ''' <summary>
    ''' Reads custom.kblt afresh each time the form opens, as KBHookTestForm_Load reads it, so an
    ''' edited table shows as it is.
    ''' </summary>
    Private Sub showCustLayoutForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ds As New DataSet
        Dim xmlFile As XmlReader = XmlReader.Create("custom.kblt", New XmlReaderSettings())
        Try
            ds.ReadXml(xmlFile)
        Finally
            xmlFile.Close()
        End Try
        DataGridView1.DataSource = ds.Tables(0)
    End Sub
End Class
