' Stand-in for the host platform's API, not the host itself: only the members the program calls,
' with Windows Forms and System.Data doing the work. Tables are kept as XML files in DataPath.

Public Module OO_00oOO
    Public DataPath As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data")
    Public ReadOnly Forms As New Dictionary(Of String, Form)
    Public ReadOnly Tables As New Dictionary(Of String, Table)
    Public Event MainTableChanged()
    Private _MainTable As Table

    Public ReadOnly Property DataTables As IEnumerable(Of DataTable)
        Get
            Return Tables.Values
        End Get
    End Property

    Public ReadOnly Property CurrentTable As Table
        Get
            Return _MainTable
        End Get
    End Property

    ''' <summary>Setting it selects the table's tab and raises MainTableChanged.</summary>
    Public Property MainTable As Table
        Get
            Return _MainTable
        End Get
        Set(value As Table)
            If value Is _MainTable Then Return
            _MainTable = value
            CType(value.Page.Parent, TabControl).SelectedTab = value.Page
            RaiseEvent MainTableChanged()
        End Set
    End Property
End Module

Public Class DataTable
    Public ReadOnly Data As System.Data.DataTable

    ''' <summary>Makes the table with these columns and loads its rows where saved before.</summary>
    Public Sub New(name As String, ParamArray columns() As String)
        Data = New System.Data.DataTable(name)
        For Each c In columns
            Data.Columns.Add(c)
        Next
        If IO.File.Exists(File) Then Data.ReadXml(File)
    End Sub

    Public ReadOnly Property Name As String
        Get
            Return Data.TableName
        End Get
    End Property

    Private ReadOnly Property File As String
        Get
            Return IO.Path.Combine(DataPath, Name & ".xml")
        End Get
    End Property

    Public Overridable Sub Save()
        IO.Directory.CreateDirectory(DataPath)
        Data.WriteXml(File)
    End Sub
End Class

''' <summary>A table as shown: its rows in a grid on a tab page.</summary>
Public Class Table
    Inherits DataTable
    Public ReadOnly View As New BindingSource
    Public ReadOnly Grid As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False}
    Public ReadOnly Page As New TabPage
    Public ReadOnly MergeCols As New List(Of String)
    Public Property ListMode As Boolean
    Public Property MergeMode As Integer
    Public Property AllowMerge As Boolean

    Public Sub New(name As String, ParamArray columns() As String)
        MyBase.New(name, columns)
        View.DataSource = Data
        Grid.DataSource = View
        Page.Text = name
        Page.Controls.Add(Grid)
    End Sub

    Public Property Filter As String
        Get
            Return View.Filter
        End Get
        Set(value As String)
            View.Filter = value
        End Set
    End Property

    ''' <summary>Saves the rows with the edit in the grid, if any.</summary>
    Public Overrides Sub Save()
        Grid.EndEdit()
        View.EndEdit()
        MyBase.Save()
    End Sub

    Public ReadOnly Property Current As Row
        Get
            Return New Row With {.Data = CType(View.Current, DataRowView).Row}
        End Get
    End Property
End Class

Public Class Row
    Public Data As DataRow

    Default Public Property Item(column As String) As Object
        Get
            Return Data(column)
        End Get
        Set(value As Object)
            Data(column) = value
        End Set
    End Property
End Class

Public Class Form
    Inherits System.Windows.Forms.Form

    Public Sub Open()
        Show()
    End Sub

    ''' <summary>Shows the form at (x, y), kept inside the screen's working area.</summary>
    Public Sub Open(x As Integer, y As Integer)
        Dim a = Screen.PrimaryScreen.WorkingArea
        StartPosition = FormStartPosition.Manual
        Location = New Drawing.Point(Math.Max(a.Left, Math.Min(x, a.Right - Width)), Math.Max(a.Top, Math.Min(y, a.Bottom - Height)))
        Show()
    End Sub

    ' A closed form is hidden, so that it opens again.
    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        If e.CloseReason = CloseReason.UserClosing Then e.Cancel = True : Hide()
    End Sub
End Class

Public Class RibbonButtonEventArgs
    Inherits EventArgs
End Class

Public Class FormEventArgs
    Inherits EventArgs
    Public Form As Form
End Class

Public Class ControlEventArgs
    Inherits FormEventArgs
End Class

''' <summary>The commands on the current table's rows and on the project.</summary>
Public NotInheritable Class Syscmd
    Public Class Row
        ''' <summary>Puts a new empty row before the current one and makes it current.</summary>
        Public Shared Sub Insert()
            Dim t = CurrentTable, p = t.View.Position
            t.Data.Rows.InsertAt(t.Data.NewRow(), t.Data.Rows.IndexOf(t.Current.Data))
            t.View.Position = p
        End Sub

        ''' <summary>Appends n new rows, one where n is below 1, and makes the first new one current.</summary>
        Public Shared Sub AddNews(n As Integer)
            n = Math.Max(n, 1)
            For i = 1 To n
                CurrentTable.Data.Rows.Add()
            Next
            CurrentTable.View.Position = CurrentTable.View.Count - n
        End Sub

        Public Shared Sub Delete()
            CurrentTable.View.RemoveCurrent()
        End Sub

        Public Shared Sub Lock()
            CurrentTable.Grid.Rows(CurrentTable.View.Position).ReadOnly = True
        End Sub

        Public Shared Sub UnLock()
            CurrentTable.Grid.Rows(CurrentTable.View.Position).ReadOnly = False
        End Sub

        Public Shared Sub MoveUp()
            Move(-1)
        End Sub

        Public Shared Sub MoveDown()
            Move(1)
        End Sub

        ' Swaps the current row with the one d places away and keeps it current; nothing at either end.
        Private Shared Sub Move(d As Integer)
            Dim v = CurrentTable.View, q = v.Position + d
            If q < 0 OrElse q >= v.Count Then Return
            Dim a = CType(v.Current, DataRowView).Row, b = CType(v(q), DataRowView).Row
            Dim items = a.ItemArray
            a.ItemArray = b.ItemArray
            b.ItemArray = items
            v.Position = q
        End Sub
    End Class

    Public Class Project
        ''' <summary>Copies the data files into path, or where path is "" into a new folder under Backup.</summary>
        Public Shared Sub Backup(path As String, flag As Boolean)
            If path = "" Then path = IO.Path.Combine(DataPath, "..", "Backup", Now.ToString("yyyyMMddHHmmssfff"))
            IO.Directory.CreateDirectory(DataPath)
            IO.Directory.CreateDirectory(path)
            For Each f In IO.Directory.GetFiles(DataPath)
                IO.File.Copy(f, IO.Path.Combine(path, IO.Path.GetFileName(f)))
            Next
        End Sub
    End Class
End Class
