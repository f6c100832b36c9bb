' One test a job of the window, through Form1 as the program shows it: text boxes set and buttons
' pressed as a user would, then the counters, the listings and the CSV files on the Desktop read.
Public Class Form1Tests
    Implements IDisposable

    Private ReadOnly form As New Form1()
    Private ReadOnly desktop As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
    Private ReadOnly boxCloser As New Timer With {.Interval = 100}
    Private messages As Integer = 0
    ' A build that never ends would hold the whole run: this ends it as a failure.
    Private ReadOnly watchdog As New Threading.Timer(Sub(s) Environment.Exit(1), Nothing, 60000, Threading.Timeout.Infinite)

    Public Sub New()
        For Each name In {"CollatzTree.csv", "CollatzChain.csv", "CollatzNumber.csv", "TrancatedTree.csv"}
            File.Delete(Path.Combine(desktop, name))
        Next
        ' A message box holds the test's thread until it is closed: this closes each and counts it.
        AddHandler boxCloser.Tick, Sub()
                                       Dim box = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f IsNot form)
                                       If box IsNot Nothing Then messages += 1 : box.Close()
                                   End Sub
        boxCloser.Start()
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        watchdog.Dispose()
        boxCloser.Dispose()
        form.Close()
    End Sub

    Private Function Ctl(name As String) As Control
        Return form.Controls.Find(name, True)(0)
    End Function

    ' Shows the button's tab, as a user must, and presses it.
    Private Sub Click(name As String)
        Dim button = DirectCast(Ctl(name), Button)
        DirectCast(button.Parent.Parent, TabControl).SelectedTab = DirectCast(button.Parent, TabPage)
        button.PerformClick()
    End Sub

    Private Sub Check(name As String)
        DirectCast(Ctl(name), CheckBox).Checked = True
    End Sub

    ' The lines of a listing, each split at its tabs into trimmed fields.
    Private Function Rows(name As String) As List(Of String())
        Return Ctl(name).Text.Split({vbCr(0), vbLf(0)}, StringSplitOptions.RemoveEmptyEntries).
            Select(Function(line) line.Split(vbTab(0)).Select(Function(f) f.Trim()).ToArray()).ToList()
    End Function

    ' Presses a button; tells whether a message box came.
    Private Function MessageCame(button As String) As Boolean
        Dim before = messages
        Click(button)
        Return messages > before
    End Function

    ' Presses Go, and the given button once while the build runs.
    Private Sub GoPressing(button As String)
        Using timer As New Timer With {.Interval = 1}
            AddHandler timer.Tick, Sub()
                                       timer.Stop()
                                       Click(button)
                                   End Sub
            timer.Start()
            Click("Gobutton")
        End Using
    End Sub

    ' Reads a Zelkova CSV file in Shift_JIS, checks its header and that each record's parent record
    ' holds the number one odd Collatz step below it (one record, the top, has none); returns the
    ' numbers in record order.
    Private Function Records(name As String) As List(Of ULong)
        Dim lines = File.ReadAllLines(Path.Combine(desktop, name), Encoding.GetEncoding("Shift_JIS"))
        Assert.StartsWith("番号,性別,氏名,", lines(0))
        Dim fields = lines.Skip(1).Select(Function(l) l.Split(","c)).ToList()
        Dim numbers = fields.ToDictionary(Function(f) f(0), Function(f) CULng(f(2)))
        Dim tops = 0
        For Each f In fields
            If Not numbers.ContainsKey(f(21)) Then
                tops += 1
                Continue For
            End If
            Dim below = 3 * numbers(f(0)) + 1UL
            Do While below Mod 2 = 0
                below >>= 1
            Loop
            Assert.Equal(numbers(f(21)), below)
        Next
        Assert.Equal(1, tops)
        Return fields.Select(Function(f) numbers(f(0))).ToList()
    End Function

    <Fact>
    Public Sub MaxNodeCountFollowsDegreeAndHeight()
        Assert.Equal("364", Ctl("MaxNumber").Text)
        Ctl("MaxDegree").Text = "2"
        Ctl("MaxHeight").Text = "3"
        Assert.Equal("15", Ctl("MaxNumber").Text)
        Ctl("MaxDegree").Text = "1"
        Assert.Equal("4", Ctl("MaxNumber").Text)
        ' A sign or a letter is reported in a message box.
        Ctl("MaxDegree").Text = "-"
        Assert.Equal(1, messages)
    End Sub

    <Fact>
    Public Sub GoBuildsTheTreeBreadthFirstAndCountsIt()
        Click("Gobutton")
        Dim lines = Rows("RichText")
        Assert.Equal({"1", "5", "21", "85"}, lines(0))
        ' Every node after the root is listed as a child before it, in the same order.
        Assert.Equal(lines.SelectMany(Function(l) l.Skip(1)), lines.Skip(1).Select(Function(l) l(0)))
        Dim nodes = lines.Select(Function(l) CULng(l(0))).ToList()
        Assert.Equal(94, nodes.Count)
        Assert.Equal("94", Ctl("TotalValidNumber").Text)
        Assert.Equal(nodes.Where(Function(n) n Mod 3 = 0).Count().ToString(), Ctl("Totalmulti3Count").Text)
        Assert.Equal(nodes.Max().ToString(), Ctl("MaxOddNumber").Text)
        Assert.Equal("5", Ctl("EffectiveTreeHeight").Text)
    End Sub

    <Fact>
    Public Sub GoRefusesAnEvenRootAMultipleOf3AndARootWhoseStepsPass2To64()
        For Each root In {"4", "9", "18446744073709551613"}
            Ctl("Start").Text = root
            Assert.True(MessageCame("Gobutton"))
            Assert.Equal("", Ctl("RichText").Text)
            Assert.Equal("0", Ctl("TotalValidNumber").Text)
        Next
    End Sub

    <Fact>
    Public Sub GoDuringTheBuildPausesItAndContinueEndsIt()
        GoPressing("Gobutton")
        Assert.Equal("Continue", Ctl("Gobutton").Text)
        Assert.InRange(CInt(Ctl("TotalValidNumber").Text), 1, 93)
        Click("Gobutton")
        Assert.Equal("Go", Ctl("Gobutton").Text)
        Assert.Equal(94, Rows("RichText").Count)
        Assert.Equal("94", Ctl("TotalValidNumber").Text)
        Assert.Equal("31", Ctl("Totalmulti3Count").Text)
        Assert.Equal("17602325", Ctl("MaxOddNumber").Text)
    End Sub

    <Fact>
    Public Sub CancelOrANewRootEndsTheBuildAndGoStartsOver()
        GoPressing("CancelBut")
        Assert.Equal("Go", Ctl("Gobutton").Text)
        Assert.InRange(CInt(Ctl("TotalValidNumber").Text), 1, 93)
        Click("Gobutton")
        Assert.Equal({"1", "5", "21", "85"}, Rows("RichText")(0))
        Assert.Equal("94", Ctl("TotalValidNumber").Text)

        GoPressing("Gobutton")
        Ctl("Start").Text = "5"
        Assert.Equal("Go", Ctl("Gobutton").Text)
        Click("Gobutton")
        Assert.Equal({"5", "3", "13", "53"}, Rows("RichText")(0))
    End Sub

    <Fact>
    Public Sub GoExportsTheTreeInZelkovaFormat()
        Check("ZelkovaCheck")
        Click("Gobutton")
        Assert.Equal(Rows("RichText").Select(Function(l) CULng(l(0))), Records("CollatzTree.csv"))
    End Sub

    <Fact>
    Public Sub GetTheSequenceWalksDownToOne()
        Check("ZelkovaCheck")
        Check("BranchCheck")
        Ctl("OddNumber").Text = "27"
        Click("GetSequence")
        Dim lines = Rows("RichText2")
        Assert.Equal(42, lines.Count)
        Assert.Equal("27", lines(0)(0))
        Assert.StartsWith("1 [", lines(41)(0))
        Assert.Equal("41", Ctl("TreeHeight").Text)
        Assert.Equal(41, Ctl("BranchList").Text.Split({","c}, StringSplitOptions.RemoveEmptyEntries).Count(Function(b) b.Trim() <> ""))
        Assert.Equal(27UL, Records("CollatzChain.csv")(0))

        Ctl("OddNumber").Text = "4"
        Assert.True(MessageCame("GetSequence"))
    End Sub

    <Fact>
    Public Sub GetTheNumberFollowsTheBranchList()
        Check("BranchCheck")
        Ctl("OddNumber").Text = "27"
        Click("GetSequence")
        Check("ZelkovaCheck")
        Click("GetNumber")
        Assert.Equal("27", Rows("RichText2").Last()(0))
        Assert.Equal("41", Ctl("TreeHeight").Text)
        Assert.Equal(27UL, Records("CollatzNumber.csv").Last())

        Ctl("BranchList").Text = "2, 1"
        Assert.True(MessageCame("GetNumber"))
    End Sub

    <Fact>
    Public Sub TruncatedTreeShowsEachNodeOnThePathWithItsChildren()
        Check("ZelkovaCheck")
        Ctl("BranchList").Text = "1, 3, 1"
        Click("TrancTree")
        Assert.Equal({({"1", "5", "21", "85"}), ({"5", "3", "13", "53"}), ({"53", "35", "141", "565"}), ({"35"})}, Rows("RichText2"))
        Assert.Equal("3", Ctl("MaxDegree2").Text)
        Assert.Equal("3", Ctl("TreeHeight").Text)
        Assert.Equal(10, Records("TrancatedTree.csv").Count)

        ' A bad item is reported once and ends the walk.
        Ctl("BranchList").Text = "2, x"
        Click("TrancTree")
        Assert.Equal(1, messages)
    End Sub
End Class
