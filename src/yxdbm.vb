Imports System.Data.SqlClient

''' <summary>
''' On construction, reads column z5 of the sztable row whose xm1 is "学校名" and decodes it in three
''' stages: Simple3Des DecryptData with a fixed key, then PassUnCode, then a split on "*". The
''' resulting parts become the system name, the latest trial date and the registered user count.
''' Errors show a message box, and an empty z5 leaves every field at its default.
''' </summary>
Public NotInheritable Class yxdbm
    Public xcmc As String '系统名称
    Public zxsje As Date '最新试用时间
    Public zcyhe As Integer '注册用户数量
    Public Sub New()
        Dim cskai As String = "*"  '作为分隔符使用
        Dim tachname As String = "sztable" '作为用户表名称
        Dim kcod As String = "" '用于读取密文
        Dim comm As String '作为具体查询语句 
        comm = "select xm1,z4,z5 from sztable where xm1='学校名'"
        '前三个位置用于系统配置，是三个默认缺省值，具体的其后对于不同的学校添加具体相应信息
        '第4，5个位置，就是用于配置密文，yxgs,xxmc，要保密不同学校中的yxgs的值不能相同，少涉及到有重复
        Dim sqld As SqlDataProvider.SqlDatabase
        Dim dred As SqlDataReader
        Try
            sqld = New SqlDataProvider.SqlDatabase(myCnn, tachname)
            dred = sqld.ExecuteReader(comm)
            While dred.Read
                If IsDBNull(dred(2)) = True Then  '第3个字段（z5）存放密文
                    kcod = ""
                Else
                    kcod = dred(2)
                End If
                ' Only the first matching row is used.
                GoTo nex
            End While
nex:
            dred.Close()
            sqld = Nothing

            '有待进行解码获得原文，原文之间使用  cskai的值进行分隔开来，
            ' 然后进行分拆，得到具体的内容
            Dim simple As Simple3Des
            Dim strKey As String = "kqcod"
            simple = New Simple3Des(strKey)
            If kcod = "" Then Exit Sub
            Dim strCode = simple.DecryptData(kcod.Trim) '是已经对数文进行解码转换为ascii码的密码
            '解码问题
            Dim wcode As String = PassUnCode(strCode)
            Dim zhe() As String = Split(wcode, cskai) '分拆
            ' The first part is GBK hex text; the second and third convert implicitly to Date and
            ' Integer, and a missing or malformed part raises into the Catch.
            xcmc = GBKDecode(zhe(0))
            zxsje = zhe(1)
            zcyhe = zhe(2)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
