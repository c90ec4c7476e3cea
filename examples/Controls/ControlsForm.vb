''' <summary>
''' One form with DrateTix's toolbar, look-up box, entry grid and tree list, and ValvoNor's themed
''' text box. The look-up reads the Items table through the SQL Server stand-in (README).
''' </summary>
Public Class ControlsForm
    Inherits Form

    Public Shared Sub Main(ByVal args() As String)
        Application.Run(New ControlsForm(If(args.Length > 0, args(0), "Data Source=127.0.0.1,1433;Initial Catalog=lookuptest;User ID=lookup;Password=lookup")))
    End Sub

    Public Sub New(ByVal connectionString As String)
        Text = "DralaNor controls"
        Size = New Size(1000, 560)
        Dim bar As New DrateTix.DralaNor_Toolbar With {.Dock = DockStyle.Top}
        AddHandler bar.ToolBarbtnClose_Click, Sub() Close()

        Dim theme As New ValvoNor.clsLoadTheme
        theme.LoadTheme()
        Dim name As New ValvoNor.DralaNor_TextboxThm With {.LabelText = "Name", .Location = New Point(10, 80), .Width = 300}

        Dim lookUp As New DrateTix.DralaNor_LookUp With {.Location = New Point(330, 84), .ConnectionString = connectionString, .ReturnValue = "Code"}
        ' ReturnValue is set to Code, one of the two columns this query returns.
        lookUp.SetQuerry = "SELECT Code, Name FROM Items"

        Dim grid As New DrateTix.DralaNor_DataGridViewEntry With {.Location = New Point(10, 130), .Size = New Size(720, 170)}
        grid.Columns.Add("Code", "Code")
        grid.Columns.Add("Name", "Name")

        Dim tree As New DrateTix.DralaNor_TreeListView With {.Location = New Point(10, 310), .Size = New Size(720, 190)}
        tree.Columns.Add("Node", 200)
        tree.Columns.Add("Cell", 120)
        For Each t As String In {"Fruit", "Vegetable"}
            ' Nodes.Add returns the new Node, so its cells and children are added on it. Fruit
            ' gets the cell 5 (its length) and the children Fruit 1 and Fruit 2, with cells 1 and
            ' 2.
            Dim n As DrateTix.Node = tree.Nodes.Add(t)
            n.Items.Add(t.Length.ToString)
            n.Nodes.Add(t & " 1").Items.Add("1")
            n.Nodes.Add(t & " 2").Items.Add("2")
        Next

        ' Only the toolbar docks; the other controls keep the fixed locations set above.
        Controls.AddRange(New Control() {grid, tree, name, lookUp, bar})
    End Sub
End Class
