' Builds a machine code from the network adapter's MAC address, then lets the user register the
' program with an imported key file. On load, the form shows a code of at most 20 characters from
' PassEncode. Pasting an identity code that matches the same encoding enables key import.
' Importing a key file fills cipher. Registering stores cipher and a 700-character random string
' in the sztable row where xm1 is '学校名', then builds a new yxdbm and checks its school name, zcyhe
' and zxsje.
Imports System.Management

Public Class ZcForm
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
    Dim jkiese As String = ""
    ''' <summary>
    ''' Holds the whole text of the imported .qky file; registration does nothing while it is empty.
    ''' </summary>
    Dim cipher As String = "" ''加密后的注册码
    Dim sp As String = "*"
    Dim password As String = ""

    Private Sub ZcForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim lujing As String = ""
        Dim cd As String = ""
        ' cd starts empty, so the WMI query always runs.
        If cd = "" Then
            Dim calNwAdsCfgSearcher As New ManagementObjectSearcher("SELECT * FROM Win32_NetworkAdapterConfiguration")
            ' Each IP-enabled adapter overwrites cd, so the MAC address of the last one enumerated
            ' is used.
            For Each mycal As ManagementObject In calNwAdsCfgSearcher.Get
                If CBool(mycal("IPEnabled")) Then
                    cd = CStr(mycal("MACAddress"))
                End If
            Next
        Else
        End If
        If cd = "" Then cd = "dyeumdh8J8h^%FHK^*FE%JBV%#XV^"    ''防止机器码为空的情况
        lujing = PassEncode(cd)
        ' Mid is 1-based, so a 32-character encoding is cut to characters 1 to 20;
        ' TextBox3_TextChanged must truncate the same way to match.
        If lujing.Length > 20 Then
            TextBox1.Text = Mid(lujing, 1, 20)
        Else
            TextBox1.Text = lujing
        End If
        Dim x As New yxdbm
        TextBox2.Text = x.xcmc   ''置入学校简称
        ' Import stays off until TextBox3 holds a matching identity code.
        Butdr.Enabled = False
    End Sub
    Private Sub Butzc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butzc.Click
        Dim updatestr As String = ""
        Dim myconact As String = "xtsztable"
        Dim strselect As String

        Dim glr As String = ""
        Dim pwhz As String = "" ''返回的密码

        strselect = "select xm1,z4,z5 from sztable where xm1='学校名'"
        Dim xh As Integer = 0
        Dim luad As Integer = 0

        ' The random string is built before validation and uses TextBox1.Text as part of its
        ' alphabet.
        pwhz = GetzhcString(700)   ''取个随机数，加密军自身与 cipher相加,为现有密码

        '判断条件
        If TextBox1.Text = "" Then
            MsgBox("请输入身份识别码！")
            Exit Sub
        End If
        If TextBox2.Text = "" Then
            MsgBox("请输入学校名！")
            Exit Sub
        End If

        If MsgBox("请确定要注册的学校为 " & TextBox2.Text & vbCrLf & "您申请注册码时提供的学校名需与学校名文本框中填写的相同", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        Else
            ' With no key imported, a confirmed registration silently does nothing.
            If cipher <> "" Then
                '判断是否就有学校名记录，先搜寻是否有
                Try
                    Dim aa As New sqldataprovider.SqlDatabase(myCnn, myconact)
                    Dim val As SqlClient.SqlDataReader = aa.ExecuteReader(strselect)
                    Do While val.Read
                        ' val(1) is z4 in the select order, so only rows with a non-null z4 are
                        ' counted; if every matching row has a null z4, xh stays 0 and the INSERT
                        ' branch runs.
                        If Not IsDBNull(val(1)) Then
                            glr = val(1)
                            xh = xh + 1   '记录找到的符合项个数，0表示未找到
                        End If
                    Loop
                    val.Close()
                    aa = Nothing
                Catch er As Exception
                    MsgBox(er.Message)
                End Try

                '******************为加密的密码存入数据库前应先判断数据库是否已有记录****************************
                Try
                    If xh < 1 Then
                        '为加密的密码存入数据库
                        updatestr = "INSERT INTO sztable (xm1,z5,z4) VALUES('学校名','" & cipher.Replace("'", "''") & "','" & pwhz.Replace("'", "''") & "')"
                    Else
                        updatestr = "UPDATE sztable SET z5='" & cipher.Replace("'", "''") & "',z4='" & pwhz.Replace("'", "''") & "' where xm1='学校名'"
                    End If


                    Dim aamu As New sqldataprovider.SqlDatabase(myCnn, "sbstud")
                    luad = aamu.ExecuteNonQuery0(updatestr)
                    ' Zero affected rows means neither the insert nor the update took effect.
                    If luad = 0 Then
                        MsgBox("注册失败")
                        aamu = Nothing
                        Exit Sub
                    End If
                    Dim x As New yxdbm '' yx.dbm中含有与机器码混合后加密的注册码，解码后可从中得到授权码或授权时间
                    ' Or does not short-circuit, so all three checks run; any mismatch in school
                    ' name, a zcyhe below 1, or a zxsje earlier than now counts as failure.
                    If x.xcmc <> TextBox2.Text Or x.zcyhe < 1 Or x.zxsje < Now Then
                        MsgBox("注册失败！")
                        ' xh is unchanged here, so the same statement shape as before is rebuilt
                        ' and run again.
                        If xh < 1 Then
                            '为加密的密码存入数据库
                            updatestr = "INSERT INTO sztable (xm1,z5,z4) VALUES('学校名','" & cipher.Replace("'", "''") & "','" & pwhz.Replace("'", "''") & "')"
                        Else
                            updatestr = "UPDATE sztable SET z5='" & cipher.Replace("'", "''") & "',z4='" & pwhz.Replace("'", "''") & "' where xm1='学校名'"
                        End If
                        Dim aamu1 As New sqldataprovider.SqlDatabase(myCnn, "sbstud")
                        luad = aamu1.ExecuteNonQuery0(updatestr)
                        aamu1 = Nothing
                    Else
                        MsgBox("注册成功！")
                        MsgBox(x.xcmc & hcf & x.zcyhe & hcf & x.zxsje) ''显示注册信息
                    End If
                Catch er As Exception
                    MsgBox("注册失败！")
                End Try
            End If
        End If
    End Sub

    Private Sub Butdr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butdr.Click
        '导入注册码
        Dim path As String
        Dim fd As OpenFileDialog = New OpenFileDialog()
        fd.Filter = "注册key文件(*.qky)|*.qky"
        fd.Multiselect = False
        Dim result As DialogResult = fd.ShowDialog()
        If result = DialogResult.OK Then
            path = fd.FileName
            cipher = My.Computer.FileSystem.ReadAllText(path)
            If cipher <> "" Then
                Butzc.Enabled = True
            End If
        End If
    End Sub




    Public Function GetzhcString(ByVal lngNum As Long) As String   '随机产生指定长度的密码

        ' For lngNum of 0 or less the loop is skipped and the function returns Nothing.
        If lngNum > 0 Then
            Dim strSource As String = "0123456789ABCDEFGHIJKLMN!@#$%&()_+}{:?><OPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz" + TextBox1.Text
            Dim lngSourceLength As Integer
            Dim lngCur1 As Long   ' 循环体计数


            ' Rnd gives values in [0,1), so Int(Rnd * lngSourceLength + 1) runs from 1 to Len - 1.
            ' With an empty TextBox1 the alphabet has 78 characters, so picks fall in 1 to 77 and
            ' the last character is never chosen.
            lngSourceLength = Len(strSource) - 1
            ' Seeding from the system timer gives a different sequence on each call.
            Randomize()   '初始化随机数发生器，不重复产生随机数
            For lngCur1 = 1 To lngNum
                GetzhcString = GetzhcString & Mid(strSource, _
                    CInt(Int(Rnd() * lngSourceLength + 1)), 1)

            Next lngCur1
        End If

    End Function

    ''' <summary>
    ''' Rechecks on every change, so import turns on only while TextBox3 equals the first 20
    ''' characters of PassEncode(TextBox1.Text).
    ''' </summary>
    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        '' 判断key文件与系统机器码相符
        Dim strf1 As String
        strf1 = PassEncode(TextBox1.Text)
        If strf1.Length > 20 Then
            strf1 = Mid(strf1, 1, 20)
        End If
        If strf1 = TextBox3.Text Then
            Butdr.Enabled = True
        Else
            Butdr.Enabled = False
        End If
    End Sub

    Private Sub Butzt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butzt.Click
        ' Setting the text raises TextBox3_TextChanged, which runs the match check at once.
        TextBox3.Text = Clipboard.GetText()
    End Sub

    Private Sub Buthow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Buthow.Click
        ' The four steps follow the order the handlers need: machine code, identity code, key
        ' import, then registration.
        MsgBox("1. 把上面显示的机器码发给我们；" & hcf & "2. 在身份识别码框中输入收到的身份识别码；" & hcf & _
               "3. 点 导入注册key 导入收到的key文件；" & hcf & "4. 确认学校名称后点 注册。")
    End Sub

End Class
