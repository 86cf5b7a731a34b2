Imports DataDynamics.ActiveReports.Document

''' <summary>
''' Exports a report document as HTML or as text, to a file the user names.
''' </summary>
Public Class 报表另存为

    ''' <summary>
    ''' The report document given to the constructor, which Button2 exports.
    ''' </summary>
    Private ReadOnly doc As Document

    Public Sub New(ByVal document As Document)
        InitializeComponent()
        doc = document
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim sfd As New SaveFileDialog
        ' The file filter follows the format chosen when browsing, and Button2 reads RadioButton1
        ' again when it exports.
        If RadioButton1.Checked = True Then
            sfd.Filter = "HTML文件(*.html)|*.html"
        Else
            sfd.Filter = "文本文件(*.txt)|*.txt"
        End If
        ' TextBox1 changes only on OK, so cancelling keeps any earlier path.
        If sfd.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then TextBox1.Text = sfd.FileName
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' With no path the form stays open and nothing is exported.
        If TextBox1.Text = "" Then
            MessageBox.Show("请选择!")
            Exit Sub
        End If
        ' RadioButton1 selects HTML and any other choice selects text.
        If RadioButton1.Checked = True Then
            Call New DataDynamics.ActiveReports.Export.Html.HtmlExport().Export(doc, TextBox1.Text)
        Else
            Call New DataDynamics.ActiveReports.Export.Text.TextExport().Export(doc, TextBox1.Text)
        End If
        ' The form closes only after the export call returns.
        Me.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub

End Class
