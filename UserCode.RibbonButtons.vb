Option Compare Text

Imports Foxtable

''' <summary>
''' Every Sub here takes a RibbonButtonEventArgs and never reads it; all of them act on whatever
''' table, row or form Foxtable currently holds.
''' </summary>
Public Module UserCode
    Public Sub A1dC8UdEgCdtCQJFI(ByVal e As Foxtable.RibbonButtonEventArgs)

        Dim i As Integer
        ' Runs exactly once, so this button adds one copied row; AE17lnkbExee7GwqZ is the same
        ' body repeated five times.
        For i = 1 To 1
            ' The current row is captured before Insert so the three values are copied from the
            ' row that was current when the button was pressed. The assignments below then go to
            ' whatever row is current after Insert.
            Dim row As Foxtable.Row = OO_00oOO.CurrentTable.Current
            Foxtable.Syscmd.Row.Insert()
            OO_00oOO.CurrentTable.Current("科目") = row("科目")
            OO_00oOO.CurrentTable.Current("分支") = row("分支")
            OO_00oOO.CurrentTable.Current("标题") = row("标题")
        Next
    End Sub

    Public Sub AgWqFXXfHhvNRYcbW(ByVal e As Foxtable.RibbonButtonEventArgs)
        Foxtable.Syscmd.Row.UnLock()
    End Sub

    Public Sub AtLI9uDN7kmg54iur(ByVal e As Foxtable.RibbonButtonEventArgs)
        ' Opening the form, making its table the main table and switching that table to list mode
        ' all use one name. A new subject button should repeat the three steps with the same name
        ' in each.
        OO_00oOO.Forms("传奇项目").Open()
        OO_00oOO.MainTable = OO_00oOO.Tables("传奇项目")
        OO_00oOO.Tables("传奇项目").ListMode = True

    End Sub

    Public Sub A2moCLibkPN7lZO3N(ByVal e As Foxtable.RibbonButtonEventArgs)
        OO_00oOO.Forms("物理学科").Open()
        OO_00oOO.MainTable = OO_00oOO.Tables("物理学科")
        OO_00oOO.Tables("物理学科").ListMode = True
    End Sub

    Public Sub AoW9acKtCgEdliJUd(ByVal e As Foxtable.RibbonButtonEventArgs)
        ' Lock here and UnLock in AgWqFXXfHhvNRYcbW both work on the row that is current through
        ' Syscmd.
        Syscmd.Row.Lock()
    End Sub

    Public Sub A1yGdsnUpcGi4EKqp(ByVal e As Foxtable.RibbonButtonEventArgs)
        Foxtable.Syscmd.Row.MoveUp()
    End Sub

    Public Sub ARnPk7hy5YDxYAq4x(ByVal e As Foxtable.RibbonButtonEventArgs)
        OO_00oOO.Forms("数学学科").Open()
        OO_00oOO.MainTable = OO_00oOO.Tables("数学学科")
        OO_00oOO.Tables("数学学科").ListMode = True
    End Sub

    Public Sub AE17lnkbExee7GwqZ(ByVal e As Foxtable.RibbonButtonEventArgs)

        Dim i As Integer
        ' Five passes. Each pass copies from the row current at its start, so from the second pass
        ' on the source is the row that was current after the previous Insert. If that is the
        ' freshly inserted row, all five new rows carry the original row's 科目, 分支 and 标题.
        For i = 1 To 5
            Dim row As Foxtable.Row = OO_00oOO.CurrentTable.Current
            Foxtable.Syscmd.Row.Insert()
            OO_00oOO.CurrentTable.Current("科目") = row("科目")
            OO_00oOO.CurrentTable.Current("分支") = row("分支")
            OO_00oOO.CurrentTable.Current("标题") = row("标题")
        Next

    End Sub

    Public Sub AnjuV4v9lcH5qpMBC(ByVal e As Foxtable.RibbonButtonEventArgs)
        OO_00oOO.Forms("运动健身").Open()
        OO_00oOO.MainTable = OO_00oOO.Tables("运动健身")
        OO_00oOO.Tables("运动健身").ListMode = True
    End Sub

    Public Sub A66XcBZhIZxvGHiDj(ByVal e As Foxtable.RibbonButtonEventArgs)
        OO_00oOO.Forms("经营管理").Open()
        OO_00oOO.MainTable = OO_00oOO.Tables("经营管理")
        OO_00oOO.Tables("经营管理").ListMode = True
    End Sub

    Public Sub AHzAyIPGLBFRz7LyG(ByVal e As Foxtable.RibbonButtonEventArgs)
        Dim dtb As Foxtable.DataTable
        '遍历所有数据表
        For Each dtb In OO_00oOO.DataTables
            dtb.Save()
        Next
    End Sub

    Public Sub AtMg362s7poA270Y0(ByVal e As Foxtable.RibbonButtonEventArgs)
        OO_00oOO.Forms("学习方法").Open()
        OO_00oOO.MainTable = OO_00oOO.Tables("学习方法")
        OO_00oOO.Tables("学习方法").ListMode = True
    End Sub

    Public Sub As2nvq5cdKi4wIB0D(ByVal e As Foxtable.RibbonButtonEventArgs)
        OO_00oOO.Forms("人工智能").Open()
        OO_00oOO.MainTable = OO_00oOO.Tables("人工智能")
        OO_00oOO.Tables("人工智能").ListMode = True
    End Sub

    Public Sub ANuOB0TyP1ap1hgF4(ByVal e As Foxtable.RibbonButtonEventArgs)
        OO_00oOO.Forms("写作项目").Open()
        OO_00oOO.MainTable = OO_00oOO.Tables("写作项目")
        OO_00oOO.Tables("写作项目").ListMode = True
    End Sub

    Public Sub A5Hf4KQW54xVqsB1d(ByVal e As Foxtable.RibbonButtonEventArgs)
        Syscmd.Row.AddNews(-1)
    End Sub

    Public Sub AveWEtUFIIRXA7c1R(ByVal e As Foxtable.RibbonButtonEventArgs)
        OO_00oOO.Forms("编程语言").Open()
        OO_00oOO.MainTable = OO_00oOO.Tables("编程语言")
        OO_00oOO.Tables("编程语言").ListMode = True
    End Sub

    Public Sub ACwKX03relRQTYij9(ByVal e As Foxtable.RibbonButtonEventArgs)
        Syscmd.Row.MoveDown()
    End Sub

    Public Sub ALQEQtOrSXittnNjU(ByVal e As Foxtable.RibbonButtonEventArgs)
        Syscmd.Project.Backup("", False)
    End Sub

    Public Sub ARTM9dC4276UHU7Jy(ByVal e As Foxtable.RibbonButtonEventArgs)
        OO_00oOO.Forms("营销管理").Open()
        OO_00oOO.MainTable = OO_00oOO.Tables("营销管理")
        OO_00oOO.Tables("营销管理").ListMode = True
    End Sub

    Public Sub A7yUFSA8XOl1MQ289(ByVal e As Foxtable.RibbonButtonEventArgs)
        OO_00oOO.Forms("人性管理").Open()
        OO_00oOO.MainTable = OO_00oOO.Tables("人性管理")
        OO_00oOO.Tables("人性管理").ListMode = True
    End Sub

    Public Sub A7klsFAgLjcoleYWS(ByVal e As Foxtable.RibbonButtonEventArgs)
        Syscmd.Row.Delete()
    End Sub

End Module
