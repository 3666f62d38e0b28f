' Opens the form named after the current main table, for thirteen fixed table names, and does
' nothing for any other table. Option Compare Text makes every "=" comparison below text-based, so
' letter case in MainTable.Name does not matter.
Option Compare Text

Imports Foxtable

Partial Public Module UserCode

    ''' <summary>
    ''' Each check is a separate If, not ElseIf, so all thirteen names are tested on every call.
    ''' Because the names all differ, at most one form opens.
    ''' </summary>
    Public Sub MainTableChanged()
        If MainTable.Name = "人工智能" Then
            ' Every branch passes Integer.MaxValue for both Open arguments.
            Forms("人工智能").Open(Integer.MaxValue, Integer.MaxValue)
        End If
        If MainTable.Name = "编程语言" Then
            Forms("编程语言").Open(Integer.MaxValue, Integer.MaxValue)
        End If
        If MainTable.Name = "物理学科" Then
            Forms("物理学科").Open(Integer.MaxValue, Integer.MaxValue)
        End If
        If MainTable.Name = "数学学科" Then
            Forms("数学学科").Open(Integer.MaxValue, Integer.MaxValue)
        End If
        If MainTable.Name = "人性管理" Then
            Forms("人性管理").Open(Integer.MaxValue, Integer.MaxValue)
        End If
        If MainTable.Name = "营销管理" Then
            Forms("营销管理").Open(Integer.MaxValue, Integer.MaxValue)
        End If
        If MainTable.Name = "经营管理" Then
            Forms("经营管理").Open(Integer.MaxValue, Integer.MaxValue)
        End If
        If MainTable.Name = "运动健身" Then
            Forms("运动健身").Open(Integer.MaxValue, Integer.MaxValue)
        End If
        If MainTable.Name = "学习方法" Then
            Forms("学习方法").Open(Integer.MaxValue, Integer.MaxValue)
        End If
        If MainTable.Name = "传奇项目" Then
            Forms("传奇项目").Open(Integer.MaxValue, Integer.MaxValue)
        End If
        If MainTable.Name = "写作项目" Then
            Forms("写作项目").Open(Integer.MaxValue, Integer.MaxValue)
        End If
        If MainTable.Name = "持之以恒" Then
            Forms("持之以恒").Open(Integer.MaxValue, Integer.MaxValue)
        End If
        ' Pairing a new table with a form means adding another block like this one. The form's
        ' name must equal the table's name.
        If MainTable.Name = "自考知识" Then
            Forms("自考知识").Open(Integer.MaxValue, Integer.MaxValue)
        End If
    End Sub

End Module
