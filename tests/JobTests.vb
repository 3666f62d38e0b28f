<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Each job as a user reaches it, through the program's own start.</summary>
Public Class JobTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts the program afresh.
    ''' </summary>
    Private ReadOnly Main As Windows.Forms.Form = StartInNewFolder()

    Private Shared Function StartInNewFolder() As Windows.Forms.Form
        ' DataPath is shared module state, which is why parallel runs are disabled. A random
        ' folder means no saved rows load and the Backup folder beside it starts empty.
        DataPath = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName(), "Data")
        Dim main = CreateMainWindow()
        main.Show()
        Return main
    End Function

    Private Sub Click(caption As String)
        Main.Controls.OfType(Of ToolStrip)().Single().Items.Cast(Of ToolStripItem)().Single(Function(b) b.Text = caption).PerformClick()
    End Sub

    ' Selects the table's tab and puts in rows given as "科目|分支|标题|小标题|描述".
    Private Function Fill(name As String, ParamArray rows() As String) As Table
        Main.Controls.OfType(Of TabControl)().Single().SelectedTab = Tables(name).Page
        For Each r In rows
            ' Split gives five values, filling the columns in order.
            Tables(name).Data.Rows.Add(r.Split("|"c))
        Next
        Return Tables(name)
    End Function

    Private Shared Function Shown(t As Table) As String()
        ' Rows are read through the view, so its filter and order apply. Empty cells join as
        ' nothing, so "乙|乙|乙||" means 小标题 and 描述 are empty.
        Return t.View.Cast(Of DataRowView)().Select(Function(r) String.Join("|", r.Row.ItemArray)).ToArray()
    End Function

    Private Shared Sub AssertAtBottomRight(name As String)
        Dim f = Forms(name), a = Screen.PrimaryScreen.WorkingArea
        Assert.True(f.Visible, name)
        ' Open(Integer.MaxValue, Integer.MaxValue) clamps x to Right - Width and y to Bottom -
        ' Height, which is the bottom-right corner.
        Assert.Equal(New Drawing.Point(a.Right - f.Width, a.Bottom - f.Height), f.Location)
    End Sub

    <Fact>
    Public Sub SubjectButtonOpensItsFormAndListsItsTable()
        Click("人性管理")
        Assert.Same(Tables("人性管理"), MainTable)
        Assert.True(MainTable.ListMode)
        ' The button's Open() only shows the form; the MainTable change then raises
        ' MainTableChanged, whose Open(MaxValue, MaxValue) moves it.
        AssertAtBottomRight("人性管理")
    End Sub

    <Fact>
    Public Sub SelectingEachTabOpensTheFormOfThatName()
        ' In reverse order every step changes the main table, including 人工智能, which is already
        ' main at start and would raise nothing if it came first.
        For Each n In Enumerable.Reverse(TableNames)
            Fill(n)
            Assert.Same(Tables(n), MainTable)
            AssertAtBottomRight(n)
        Next
    End Sub

    <Fact>
    Public Sub InsertPutsACopyOfSubjectBranchTitleBeforeTheCurrentRow()
        Dim t = Fill("数学学科", "甲|甲|甲|甲|甲", "乙|乙|乙|乙|乙")
        t.View.Position = 1
        Click("插入")
        ' Insert at position 1 puts an empty row at index 1 and keeps position 1, so the new row
        ' is current and copies 乙's first three fields.
        Assert.Equal({"甲|甲|甲|甲|甲", "乙|乙|乙||", "乙|乙|乙|乙|乙"}, Shown(t))
        Assert.Equal(1, t.View.Position)
    End Sub

    <Fact>
    Public Sub InsertFiveCopiesTheStartingRowFiveTimes()
        Dim t = Fill("数学学科", "甲|甲|甲|甲|甲")
        Click("插入五行")
        ' Each pass inserts before the current row and copies the previous copy, so the original
        ' ends up last.
        Assert.Equal({"甲|甲|甲||", "甲|甲|甲||", "甲|甲|甲||", "甲|甲|甲||", "甲|甲|甲||", "甲|甲|甲|甲|甲"}, Shown(t))
    End Sub

    <Fact>
    Public Sub AddAppendsOneEmptyCurrentRow()
        Dim t = Fill("物理学科", "甲|甲|甲|甲|甲")
        Click("新增")
        Assert.Equal({"甲|甲|甲|甲|甲", "||||"}, Shown(t))
        ' AddNews(-1) adds one row and sets Position = Count - 1 = 1.
        Assert.Equal(1, t.View.Position)
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheCurrentRow()
        Dim t = Fill("物理学科", "甲|甲|甲|甲|甲", "乙|乙|乙|乙|乙")
        Click("删除")
        Assert.Equal({"乙|乙|乙|乙|乙"}, Shown(t))
    End Sub

    <Fact>
    Public Sub LockMakesOnlyTheCurrentRowReadOnlyUntilUnlocked()
        Dim t = Fill("运动健身", "甲|甲|甲|甲|甲", "乙|乙|乙|乙|乙")
        t.View.Position = 1
        Click("锁定")
        ' Lock uses View.Position as the grid row index, which lines up here because nothing
        ' filters or reorders the view.
        Assert.True(t.Grid.Rows(1).ReadOnly)
        Assert.False(t.Grid.Rows(0).ReadOnly)
        Click("解锁")
        Assert.False(t.Grid.Rows(1).ReadOnly)
    End Sub

    <Fact>
    Public Sub MoveSwapsWithTheNeighbourAndStopsAtTheTop()
        Dim t = Fill("学习方法", "甲||||", "乙||||", "丙||||")
        t.View.Position = 1
        ' Position 1 up gives 乙,甲,丙 at 0. Up again stops at the top. Down twice gives 甲,乙,丙 and
        ' then 甲,丙,乙 at 2.
        Click("上移")
        Assert.Equal({"乙||||", "甲||||", "丙||||"}, Shown(t))
        Click("上移")
        Assert.Equal(0, t.View.Position)
        Click("下移")
        Click("下移")
        Assert.Equal({"甲||||", "丙||||", "乙||||"}, Shown(t))
        Assert.Equal(2, t.View.Position)
    End Sub

    <Fact>
    Public Sub SavedRowsAreThereAtANewStart()
        Fill("经营管理", "甲|甲|甲|甲|甲")
        Click("保存")
        Assert.Equal(13, IO.Directory.GetFiles(DataPath).Length)
        ' Starting again replaces every Tables entry with a new Table reloaded from the XML.
        CreateMainWindow()
        Assert.Equal({"甲|甲|甲|甲|甲"}, Shown(Tables("经营管理")))
    End Sub

    <Fact>
    Public Sub BackupCopiesTheDataFilesIntoANewFolder()
        Click("保存")
        Click("备份")
        Dim copy = IO.Directory.GetDirectories(IO.Path.Combine(DataPath, "..", "Backup")).Single()
        Assert.Equal(IO.Directory.GetFiles(DataPath).Select(AddressOf IO.Path.GetFileName), IO.Directory.GetFiles(copy).Select(AddressOf IO.Path.GetFileName))
    End Sub

    <Fact>
    Public Sub OpeningTheHumanNatureFormMergesItsTable()
        Forms("人性管理").Open()
        Dim t = Tables("人性管理")
        Assert.Equal(1, t.MergeMode)
        Assert.Equal({"科目", "分支", "标题", "小标题"}, t.MergeCols)
        Assert.True(t.AllowMerge)
    End Sub

    Private Function HumanNature() As Table
        Return Fill("人性管理", "心理|情绪|恐惧|面对|克服", "心理|动机|目标|设定|坚持", "社会|情绪|从众|群体|影响", "O'Neil||||")
    End Function

    Private Shared Sub Type(box As String, text As String)
        ' Setting Text raises TextChanged, which runs that box's handler against the form's
        ' current boxes.
        Forms("人性管理").Controls(box).Text = text
    End Sub

    <Fact>
    Public Sub SubjectBoxFiltersBySubjectAndShowsAllWhenEmpty()
        Dim t = HumanNature()
        Type("TextBox1", "心")
        Assert.Equal(2, t.View.Count)
        Type("TextBox1", "")
        Assert.Equal(4, t.View.Count)
    End Sub

    <Fact>
    Public Sub BranchBoxFiltersBySubjectAndBranchButNotWithoutSubject()
        Dim t = HumanNature()
        Type("TextBox1", "心")
        Type("TextBox2", "情")
        Assert.Equal({"心理|情绪|恐惧|面对|克服"}, Shown(t))
        Type("TextBox1", "")
        Type("TextBox2", "动")
        Assert.Equal(4, t.View.Count)
    End Sub

    <Fact>
    Public Sub KeywordBoxSearchesTitlesAndFallsBackToSubject()
        Dim t = HumanNature()
        Type("TextBox1", "社")
        ' A non-empty TextBox3 ignores the subject 社. 坚 matches 描述 坚持, 面 matches 小标题 面对, and
        ' clearing it falls back to subject 社.
        Type("TextBox3", "坚")
        Assert.Equal({"心理|动机|目标|设定|坚持"}, Shown(t))
        Type("TextBox3", "面")
        Assert.Equal({"心理|情绪|恐惧|面对|克服"}, Shown(t))
        Type("TextBox3", "")
        Assert.Equal({"社会|情绪|从众|群体|影响"}, Shown(t))
    End Sub

    <Fact>
    Public Sub TextWithAQuoteStillFilters()
        Dim t = HumanNature()
        ' The quote is doubled, giving 科目 Like '%O''Neil%'.
        Type("TextBox1", "O'Neil")
        Assert.Equal({"O'Neil||||"}, Shown(t))
    End Sub
End Class
