Imports System.Windows.Forms
Imports ExpressLister

' Find and replace (frmSearch) from the main window's toolbar and Edit menu.
Public Class SearchTests
    Implements IClassFixture(Of ServiceFixture)
    Private ReadOnly fx As ServiceFixture

    ''' <summary>
    ''' xUnit hands in the one fixture shared by every test in this class, so all three tests talk
    ''' to the same running service and its data.
    ''' </summary>
    Public Sub New(ByVal fx As ServiceFixture)
        Me.fx = fx
    End Sub

    ''' <summary>The hit the main window shows: its table and the title of the marked row.</summary>
    Private Shared Function Hit(ByVal main As frmMainForm) As String
        ' The found row is recognised only by its LightSalmon back colour; SingleOrDefault throws
        ' if two rows carry it, so each assert made through this helper also checks that at most
        ' one row is marked.
        Dim row As DataGridViewRow = main.dgOverView.Rows.Cast(Of DataGridViewRow).SingleOrDefault(Function(r) r.DefaultCellStyle.BackColor = Drawing.Color.LightSalmon)
        ' Joins the grid's source text and the marked title with a colon, e.g. "tbl_OA_demo:Red
        ' shoes"; with no marked row the part after the colon is empty.
        Return main.dgOverView.DataSource.ToString & ":" & If(row Is Nothing, "", CStr(row.Cells("Title").Value))
    End Function

    ''' <summary>Presses Find Next until a message ends the pass; the titles shown, then the message.</summary>
    Private Shared Function FindAll(ByVal main As frmMainForm, ByVal f As frmSearch, ByVal term As String) As String
        f.cbxFindWhat.Text = term
        Dim hits As New List(Of String)
        ' Messages already shown are counted first, so only a message raised during this pass ends
        ' the loop.
        Dim n As Integer = Ui.Messages.Count
        ' Ten presses cap the pass, more than any test here has hits.
        For i As Integer = 1 To 10
            f.btnFind.PerformClick()
            If Ui.Messages.Count > n Then Exit For
            ' The press that raised a message records no title; otherwise the text after the first
            ' colon of Hit is taken as the title.
            hits.Add(Hit(main).Split(":"c)(1))
        Next
        ' The ending message goes last, giving e.g. "Red shoes|Green scarf|The application has
        ' finished the search for 'red'".
        hits.Add(Ui.Messages.Last)
        Return String.Join("|", hits)
    End Function

    <Fact>
    Public Sub FindShowsEachHitInItsFolderOrList()
        App.Reset()
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   AddItem(main, "tbl_OA_demo", "Red shoes")
                   AddItem(main, "tbl_OA_demo", "Blue hat")
                   AddItem(main, "tbl_OA_demo", "Red bin")
                   ' Row 2 is "Red bin"; deleting it moves it to tbl_RecycleBin_demo, where the
                   ' second press finds it.
                   main.dgOverView.Rows(2).Selected = True
                   main.DeleteToolStripMenuItem1.PerformClick()
                   ' The Lamps folder is made while the root node is selected; its node is later
                   ' checked as Nodes(0).Nodes(0).
                   main.tvItemMan.SelectedNode = main.tvItemMan.Nodes(0)
                   AddItem(main, NewFolder(main, "Lamps"), "Old red lamp")

                   ' The Find menu item opens the form on its first tab, while the Replace item in
                   ' the last test opens the second.
                   main.FindToolStripMenuItem.PerformClick()
                   Dim f As frmSearch = ExpressLister.My.MyProject.Forms.frmSearch
                   Assert.Equal(0, f.TabControl1.SelectedIndex)
                   ' Lowercase "red" still matches "Red shoes" because case is ignored by default.
                   ' Hits come in order: the main list, then the recycle bin, then the folder, and
                   ' each also marks its tree node or list entry.
                   f.cbxFindWhat.Text = "red"
                   f.btnFind.PerformClick()
                   Assert.Equal("tbl_OA_demo:Red shoes", Hit(main))
                   Assert.Equal(Drawing.Color.LightSalmon, main.tvItemMan.Nodes(0).BackColor)
                   f.btnFind.PerformClick()
                   Assert.Equal("tbl_RecycleBin_demo:Red bin", Hit(main))
                   Assert.Equal(Drawing.Color.LightSalmon, main.lvItemContainer.Items(2).BackColor)
                   f.btnFind.PerformClick()
                   Assert.Equal("Table1_demo:Old red lamp", Hit(main))
                   Assert.Equal(Drawing.Color.LightSalmon, main.tvItemMan.Nodes(0).Nodes(0).BackColor)
                   ' A fourth press finds nothing more and reports that the search is done rather
                   ' than starting again from the top.
                   f.btnFind.PerformClick()
                   Assert.Equal("The application has finished the search for 'red'", Ui.Messages.Last)
               End Sub)
    End Sub

    <Fact>
    Public Sub SearchOptionsChooseFieldsCaseAndWholeWords()
        App.Reset()
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   AddItem(main, "tbl_OA_demo", "Red shoes", "size 9", "R1", "<p>Red leather shoes</p>")
                   ' The hat's ItemID is kept so it can be put in the list-till-sold table; it
                   ' still appears at most once in each pass below.
                   Dim hat As Integer = AddItem(main, "tbl_OA_demo", "Blue hat", "", "hat-red", "<p>A red hat</p>")
                   AddItem(main, "tbl_OA_demo", "Green scarf", "Redwood", "", "<p>wool</p>")
                   ' Listed until sold: that table holds the ItemID only.
                   main.ItemMan.GetItemMan.Tables("tbl_ListTillSold_demo").Rows.Add(hat)

                   main.tsbSearch.PerformClick()
                   Dim f As frmSearch = ExpressLister.My.MyProject.Forms.frmSearch
                   ' The default fields are title and subtitle, matched as substrings: "Red shoes"
                   ' matches by title and "Green scarf" by its subtitle "Redwood". The hat's "red"
                   ' sits only in its reference and detail.
                   Assert.Equal("Red shoes|Green scarf|The application has finished the search for 'red'", FindAll(main, f, "red"))
                   f.chkSubTitle.Checked = False
                   Assert.Equal("Red shoes|The application has finished the search for 'red'", FindAll(main, f, "red"))
                   f.chkCaseSensitive.Checked = True
                   ' With subtitle off and case on, "red" meets only "Red shoes", which is not
                   ' lowercase, so the pass ends with the not-found message.
                   Assert.Equal("Couldn't find 'red'", FindAll(main, f, "red"))
                   f.chkCaseSensitive.Checked = False
                   f.chkTitle.Checked = False
                   f.chkReference.Checked = True
                   ' Reference alone matches only "hat-red".
                   Assert.Equal("Blue hat|The application has finished the search for 'red'", FindAll(main, f, "red"))
                   f.chkReference.Checked = False
                   f.chkDesc.Checked = True
                   ' Detail alone matches the two descriptions containing "red"; "<p>wool</p>"
                   ' does not.
                   Assert.Equal("Red shoes|Blue hat|The application has finished the search for 'red'", FindAll(main, f, "red"))
                   f.chkTitle.Checked = True
                   ' Turning title back on adds no second hit for "Red shoes", even though it
                   ' matches in both title and detail, so each item is reported once.
                   Assert.Equal("Red shoes|Blue hat|The application has finished the search for 'red'", FindAll(main, f, "red"))
                   ' A whole word is the whole field.
                   f.chkDesc.Checked = False
                   ' Matching "blue hat" against the title "Blue hat" still ignores case, and the
                   ' message repeats the term exactly as typed.
                   f.chkMatchWord.Checked = True
                   Assert.Equal("Blue hat|The application has finished the search for 'blue hat'", FindAll(main, f, "blue hat"))
                   Assert.Equal("Couldn't find 'blue'", FindAll(main, f, "blue"))
                   ' No term: nothing is searched.
                   Dim n As Integer = Ui.Messages.Count
                   f.cbxFindWhat.Text = ""
                   f.btnFind.PerformClick()
                   ' The message count is unchanged: an empty term raises no message.
                   Assert.Equal(n, Ui.Messages.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub ReplaceOneThenAllReachesTitlesAndDetails()
        App.Reset()
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   Dim shoes As Integer = AddItem(main, "tbl_OA_demo", "Red shoes", "", "", "<p>Red leather shoes</p>")
                   Dim hat As Integer = AddItem(main, "tbl_OA_demo", "Blue hat", "", "", "<p>A red hat</p>")
                   Dim box As Integer = AddItem(main, "tbl_OA_demo", "red box", "", "", "<p>red inside</p>")

                   main.ReplaceToolStripMenuItem.PerformClick()
                   Dim f As frmSearch = ExpressLister.My.MyProject.Forms.frmSearch
                   ' The Replace menu item opens the second tab, whose fields are separate from
                   ' the Find tab's.
                   Assert.Equal(1, f.TabControl1.SelectedIndex)
                   f.cbxRepFindWhat.Text = "red"
                   f.cbxReplace.Text = "green"
                   f.chkRepDesc.Checked = True
                   ' Case-sensitive matching means "Red shoes" and "<p>Red leather shoes</p>"
                   ' never match, so the first hit is the hat's detail "<p>A red hat</p>".
                   f.chkRepCaseSensitive.Checked = True
                   f.btnReplace.PerformClick()
                   ' The first press only finds and marks the match; the hat's detail is still
                   ' unchanged.
                   Assert.Equal("tbl_OA_demo:Blue hat", Hit(main))
                   Assert.Equal("<p>A red hat</p>", Details(main).Select("ItemID = " & hat)(0)("Detail"))
                   ' The next press replaces the marked match and then moves on to "red box".
                   f.btnReplace.PerformClick()
                   Assert.Equal("<p>A green hat</p>", Details(main).Select("ItemID = " & hat)(0)("Detail"))
                   Assert.Equal("tbl_OA_demo:red box", Hit(main))
                   f.btnReplace.PerformClick()
                   ' By now "red box" and "<p>red inside</p>" have both been changed. After the
                   ' first message come the finish notice, which names the replacement text, and a
                   ' not-found notice for 'red'.
                   Assert.Equal({"The application has finished the replacement for 'green'", "Couldn't find 'red'"}, Ui.Messages.Skip(1))
                   Assert.Equal("Red shoes|Blue hat|green box", Titles(main.dgOverView))
                   Dim desc As DataTable = Details(main)
                   Assert.Equal({"<p>Red leather shoes</p>", "<p>A green hat</p>", "<p>green inside</p>"},
                                {shoes, hat, box}.Select(Function(id) CStr(desc.Select("ItemID = " & id)(0)("Detail"))))
               End Sub)
    End Sub

End Class
