''' <summary>
''' Fills this about dialog from the running assembly's information when the form loads, and closes
''' it when OK is clicked.
''' </summary>
Public NotInheritable Class AboutBox1

    Private Sub AboutBox1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' 文字都取自程序集信息（xscqxt.vbproj 中的 AssemblyTitle、Version、Copyright、Company、Description）。
        Dim title As String = My.Application.Info.Title
        ' An empty assembly title falls back to the assembly name minus any extension, so the
        ' caption does not end in the bare prefix.
        If title = "" Then title = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        Me.Text = "关于 " & title
        Labname.Text = My.Application.Info.ProductName
        Labver.Text = "版本 " & My.Application.Info.Version.ToString
        Labcopy.Text = My.Application.Info.Copyright
        Labcomp.Text = My.Application.Info.CompanyName
        TextBox1.Text = My.Application.Info.Description
    End Sub

    Private Sub ButOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButOK.Click
        Me.Close()
    End Sub
End Class
