''' <summary>
''' The program's start: the 13 tables and their forms, and the main window with the ribbon
''' buttons and a tab for each table.
''' </summary>
Public Module Startup
    ''' <summary>
    ''' The order matters because index 0 becomes the starting main table, and each name is used as
    ''' the table name, the form name, the tab caption and the name of the saved file.
    ''' </summary>
    Public ReadOnly TableNames() As String = {"人工智能", "编程语言", "物理学科", "数学学科", "人性管理", "营销管理", "经营管理", "运动健身", "学习方法", "传奇项目", "写作项目", "持之以恒", "自考知识"}

    Public Function CreateMainWindow() As Windows.Forms.Form
        Dim tabs As New TabControl With {.Dock = DockStyle.Fill}
        For Each n In TableNames
            ' All tables get the same five columns; if this table was saved before, its
            ' constructor reloads the rows from its XML file in DataPath.
            Tables(n) = New Table(n, "科目", "分支", "标题", "小标题", "描述")
            Forms(n) = New Foxtable.Form With {.Name = n, .Text = n}
            tabs.TabPages.Add(Tables(n).Page)
        Next
        ' This is set before the MainTableChanged handler is attached, so starting up opens no
        ' form.
        MainTable = Tables(TableNames(0))
        ' Tab captions equal table names. The setter returns early for the same table, so
        ' selecting the tab again from inside the setter causes no loop.
        AddHandler tabs.SelectedIndexChanged, Sub() MainTable = Tables(tabs.SelectedTab.Text)
        AddHandler OO_00oOO.MainTableChanged, AddressOf UserCode.MainTableChanged

        Dim f = Forms("人性管理")
        AddHandler f.Load, Sub() AKairDKnpPBChw18G(New FormEventArgs With {.Form = f})
        ' Index i serves TextBox i+1: subject filter, subject-and-branch filter, then keyword
        ' search.
        Dim boxHandlers() As Action(Of Foxtable.ControlEventArgs) = {AddressOf A29kYS75tOT4jLREC, AddressOf A5MqwYjjATrAJkGI5, AddressOf ARmmJuTqvLsjftn38}
        For i = 0 To 2
            ' Copying to a local gives each lambda its own handler; capturing the loop variable
            ' would leave every lambda reading i after the loop has ended, which is 3.
            Dim h = boxHandlers(i)
            Dim box As New TextBox With {.Name = "TextBox" & i + 1, .Top = i * 30}
            ' The args carry the form, because each handler reads the other boxes by name through
            ' e.Form.Controls.
            AddHandler box.TextChanged, Sub() h(New Foxtable.ControlEventArgs With {.Form = f})
            f.Controls.Add(box)
        Next

        Dim ribbon As New ToolStrip With {.LayoutStyle = ToolStripLayoutStyle.Flow}
        For Each b In New Dictionary(Of String, Action(Of RibbonButtonEventArgs)) From {
            {"传奇项目", AddressOf AtLI9uDN7kmg54iur}, {"物理学科", AddressOf A2moCLibkPN7lZO3N},
            {"数学学科", AddressOf ARnPk7hy5YDxYAq4x}, {"运动健身", AddressOf AnjuV4v9lcH5qpMBC},
            {"经营管理", AddressOf A66XcBZhIZxvGHiDj}, {"学习方法", AddressOf AtMg362s7poA270Y0},
            {"人工智能", AddressOf As2nvq5cdKi4wIB0D}, {"写作项目", AddressOf ANuOB0TyP1ap1hgF4},
            {"编程语言", AddressOf AveWEtUFIIRXA7c1R}, {"营销管理", AddressOf ARTM9dC4276UHU7Jy},
            {"人性管理", AddressOf A7yUFSA8XOl1MQ289}, {"插入", AddressOf A1dC8UdEgCdtCQJFI},
            {"插入五行", AddressOf AE17lnkbExee7GwqZ}, {"新增", AddressOf A5Hf4KQW54xVqsB1d},
            {"删除", AddressOf A7klsFAgLjcoleYWS}, {"锁定", AddressOf AoW9acKtCgEdliJUd},
            {"解锁", AddressOf AgWqFXXfHhvNRYcbW}, {"上移", AddressOf A1yGdsnUpcGi4EKqp},
            {"下移", AddressOf ACwKX03relRQTYij9}, {"保存", AddressOf AHzAyIPGLBFRz7LyG},
            {"备份", AddressOf ALQEQtOrSXittnNjU}}
            ' Copied for the same reason as the text-box handlers: each button's lambda keeps its
            ' own delegate.
            Dim h = b.Value
            ribbon.Items.Add(b.Key, Nothing, Sub() h(New RibbonButtonEventArgs))
        Next

        Dim main As New Windows.Forms.Form With {.Text = "知识库", .Width = 1000, .Height = 700}
        main.Controls.Add(tabs)
        ' The ribbon is added after the Fill-docked tabs, so it takes the top edge first and the
        ' tabs fill what is left.
        main.Controls.Add(ribbon)
        Return main
    End Function
End Module
