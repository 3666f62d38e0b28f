' Sets up row merging on the 人性管理 table when the form loads, and lets form controls narrow its
' rows by text search. Each search handler reads text boxes, doubles single quotes so the text
' stays inside a quoted literal, wraps it in % wildcards for a contains-style Like match, and
' replaces the table's Filter.
Option Compare Text

Partial Public Module UserCode
    Public Sub AKairDKnpPBChw18G(ByVal e As Foxtable.FormEventArgs) '窗体加载时
        Dim dt As Foxtable.Table
        dt = Tables("人性管理")

        '同一名跟一行合并
        dt.MergeMode = 1
        '设置要合并的列
        dt.MergeCols.Clear()
        dt.MergeCols.Add("科目")
        dt.MergeCols.Add("分支")
        dt.MergeCols.Add("标题")
        dt.MergeCols.Add("小标题")

        '允许显示合并行 
        dt.AllowMerge = True


        dt = Nothing
    End Sub

    Public Sub ARmmJuTqvLsjftn38(ByVal e As Foxtable.ControlEventArgs)
        Dim dt As Foxtable.Table
        Dim text3 As String
        Dim text1 As String
        text3 = e.Form.Controls("TextBox3").Text
        text1 = e.Form.Controls("TextBox1").Text

        dt = Tables("人性管理")
        ' With TextBox3 empty, the search falls back to 科目 using TextBox1, and an empty TextBox1
        ' gives the pattern '%%'.
        If text3 = "" Then
            text1 = "'%" & Replace(text1, "'", "''") & "%'"
            dt.Filter = "科目 Like " & text1
        Else
            ' For example, ab'c becomes '%ab''c%' and is matched against 标题, 小标题 and 描述.
            text3 = "'%" & Replace(text3, "'", "''") & "%'"

            dt.Filter = "标题 Like " & text3 & "  or  小标题 Like " & text3 & "  Or  描述 Like " & text3
        End If

    End Sub


    Public Sub A29kYS75tOT4jLREC(ByVal e As Foxtable.ControlEventArgs)
        Dim dt As Foxtable.Table
        Dim text1 As String

        text1 = e.Form.Controls("TextBox1").Text

        dt = Tables("人性管理")
        ' An empty box clears the filter, so all rows show again.
        If text1 = "" Then
            dt.Filter = ""
        Else
            text1 = "'%" & Replace(text1, "'", "''") & "%'"

            dt.Filter = "科目 Like " & text1 & "  Or 科目 Like " & text1
        End If

    End Sub
    Public Sub A5MqwYjjATrAJkGI5(ByVal e As Foxtable.ControlEventArgs)

        Dim dt As Foxtable.Table
        Dim text1 As String
        Dim text2 As String

        text1 = e.Form.Controls("TextBox1").Text
        text2 = e.Form.Controls("TextBox2").Text

        dt = Tables("人性管理")
        If text1 = "" Then
            dt.Filter = ""
        Else
            text1 = "'%" & Replace(text1, "'", "''") & "%'"
            ' An empty TextBox2 yields '%%', so only the 科目 condition narrows the rows.
            text2 = "'%" & Replace(text2, "'", "''") & "%'"
            dt.Filter = "科目 Like " & text1 & "  And  分支 Like " & text2
        End If
    End Sub
End Module
