Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports StarsUniverseSelector
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test gets a fresh instance, so every test runs on a new shown frmMain and a new work
''' folder, and Dispose tears both down. Parallel runs are turned off because the tests change the
''' process's current directory and share the settings file beside the application.
''' </summary>
Public Class frmMainTests
    Implements IDisposable

    ''' <summary>
    ''' Tests reach the form's controls by name through Controls, so a renamed control breaks the
    ''' lookup only at run time.
    ''' </summary>
    Private ReadOnly Main As New frmMain
    ' The folder's name has a space, as a setup file's path may.
    Private ReadOnly WorkFolder As String = Path.Combine(Path.GetTempPath(), "Stars " & Path.GetRandomFileName())
    ''' <summary>
    ''' A fresh copy is made for each test, and several tests read its seed line back after Generate
    ''' has rewritten it.
    ''' </summary>
    Private ReadOnly SetupFile As String = Path.Combine(WorkFolder, "sample.def")

    ' A shown frmMain that runs the stand-in generator on a copy of stubs/sample.def, from the
    ' copy's folder, as the README's example does.
    Public Sub New()
        Directory.CreateDirectory(WorkFolder)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.def"), SetupFile)
        ' Relative paths now resolve in the work folder, and Dispose restores the directory before
        ' it deletes the folder.
        Environment.CurrentDirectory = WorkFolder
        Main.Show()
        Main.Controls("txtExecutable").Text = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UniverseGenerator.exe")
        Main.Controls("txtSetupFile").Text = SetupFile
        ' Minimum 0 and maximum 100000 for every limit, and 100000 for every range, let any
        ' universe pass, so a search ends on its first attempt unless a test narrows one limit.
        For Each Limit As String In {"Distance", "Planets", "Centre", "Iron", "Bora", "Germ"}
            Main.Controls("txtMin" & Limit).Text = "0"
            Main.Controls("txtMax" & Limit).Text = "100000"
        Next
        For Each Range As String In {"txtDistanceRange", "txtPlanetRange", "txtCentreRange"}
            Main.Controls(Range).Text = "100000"
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Main.Close()
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        Directory.Delete(WorkFolder, True)
        ' The saved settings file is removed so that options saved in one test don't show up in
        ' the next test's fresh frmMain.
        File.Delete(Path.Combine(Application.StartupPath, "StarsUS.xml"))
    End Sub

    ' Runs Action, handing each modal form that it opens to Answer, which closes it.
    Private Shared Sub WhileModal(ByVal Action As Action, ByVal Answer As Action(Of Form))
        ' A Windows Forms timer ticks on the UI thread, so it still fires while Action blocks in a
        ' modal loop. Answer must close the form it gets, or the next tick hands it over again.
        Dim Ticker As New Timer With {.Interval = 100}
        AddHandler Ticker.Tick, Sub()
                                    For Each Shown As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If Shown.Modal AndAlso Shown.Visible Then Answer(Shown)
                                    Next
                                End Sub
        Ticker.Start()
        Action()
        Ticker.Stop()
    End Sub

    ' Clicks Generate and returns the texts of the message boxes that it shows (Mono's message box
    ' keeps its text in msgbox_text).
    Private Function Generate() As List(Of String)
        Dim Messages As New List(Of String)
        WhileModal(AddressOf CType(Main.Controls("ButGenerate"), Button).PerformClick,
                   Sub(Box)
                       ' The text is read by reflection from a private field; where the box has no
                       ' such field, GetField returns Nothing and the GetValue call throws.
                       Messages.Add(Box.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Box))
                       Box.Close()
                   End Sub)
        Return Messages
    End Function

    Private Function Seed() As Long
        ' The seed is the last space-separated field of the setup file's second line, the field
        ' the generator reads; the String is converted to Long implicitly.
        Return Split(File.ReadAllLines(SetupFile)(1), " ").Last
    End Function

    Private Function Status() As String
        Return Main.Controls("lblStatus").Text
    End Function

    <Fact>
    Public Sub SaveSettings_ComeBackAtTheNextStart()
        Main.Controls("txtMaxAttempts").Text = "7"
        Main.Controls("txtMinGerm").Text = "12"
        CType(Main.Controls("cmbObserver"), ComboBox).SelectedIndex = 3
        Dim Options As ToolStripMenuItem = CType(Main.Controls("MenuStrip1"), MenuStrip).Items(0)
        Options.DropDownItems(0).PerformClick()

        Dim NextStart As New frmMain
        NextStart.Show()
        Assert.Equal(SetupFile, NextStart.Controls("txtSetupFile").Text)
        Assert.Equal("7", NextStart.Controls("txtMaxAttempts").Text)
        Assert.Equal("12", NextStart.Controls("txtMinGerm").Text)
        Assert.Equal("100000", NextStart.Controls("txtPlanetRange").Text)
        Assert.Equal(3, CType(NextStart.Controls("cmbObserver"), ComboBox).SelectedIndex)
        NextStart.Close()
    End Sub

    <Fact>
    Public Sub About_ShowsTheTitleUntilOK()
        Dim Menu As MenuStrip = Main.Controls("MenuStrip1")
        Dim Shown As String = Nothing
        ' A click on a menu item raises the menu's ItemClicked, which frmMain handles.
        WhileModal(Sub() GetType(ToolStrip).GetMethod("OnItemClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Menu, {New ToolStripItemClickedEventArgs(Menu.Items(1))}),
                   Sub(About)
                       ' The type name is kept with the label text, so the assertion shows that
                       ' the About dialog was the modal form shown.
                       Shown = About.GetType.Name & ": " & About.Controls("lblTitle").Text
                       CType(About.Controls("OK_Button"), Button).PerformClick()
                   End Sub)
        Assert.StartsWith("dlgAbout: Stars Universe Selector", Shown)
        Assert.True(Main.Visible)
    End Sub

    <Fact>
    Public Sub Generate_FindsAMatchForWideLimits()
        Assert.Equal({"Match has been found"}, Generate())
        Assert.Matches("^Universe Size=\d+,\d+ to \d+,\d+\r?\nUniverse Centre=\d+,\d+\r?\nIron=\d+,Bora=\d+,Germ=\d+\r?\n" &
                       "Nearest HW to player 1's HW is \d+ly .*\r?\nNearest HW to player 2's HW is \d+ly .*\r?\n$", Status())
        ' The seed starts at 1000 and ends at 1001 after one attempt, so each attempt raises the
        ' seed by one before the generator runs.
        Assert.Equal(1001, Seed())
    End Sub

    <Fact>
    Public Sub Generate_GivesUpAfterMaximumAttempts()
        Main.Controls("txtMaxAttempts").Text = "3"
        ' An iron minimum of 101 can't be met, since the generator draws concentrations from 1 to
        ' 100, so the search stops at the limit: 3 attempts take the seed from 1000 to 1003.
        Main.Controls("txtMinIron").Text = "101"
        Assert.Equal({"No Match found"}, Generate())
        Assert.Equal(1003, Seed())
    End Sub

    <Fact>
    Public Sub Generate_ReportsAnUnreadableSetupFile()
        Main.Controls("txtSetupFile").Text = Path.Combine(WorkFolder, "missing.def")
        Assert.Equal({"There has been an error processing the .def file"}, Generate())
    End Sub

    <Fact>
    Public Sub ObserverRace_MarksTheChosenPlayersRecord()
        CType(Main.Controls("cmbObserver"), ComboBox).SelectedIndex = 2
        Generate()
        Dim Hst As Byte() = File.ReadAllBytes(Path.Combine(WorkFolder, "sample.hst"))
        ' A record's 16-bit little-endian header holds the payload length in its low 10 bits, so
        ' the second record starts 2 header bytes plus that length in: 34 for a 32-byte player
        ' payload. With index 2 chosen, the mark 127 is expected at payload byte 30 of the second
        ' player record only.
        Dim Second As Integer = 2 + Hst(0) + (Hst(1) And 3) * 256
        Assert.NotEqual(127, Hst(2 + 30))
        Assert.Equal(127, Hst(Second + 2 + 30))
    End Sub

    <Fact>
    Public Sub Cancel_EndsTheSearchAfterTheAttemptUnderWay()
        Main.Controls("txtMaxAttempts").Text = "100"
        Main.Controls("txtMinIron").Text = "101"
        ' The search can't meet its iron limit, so only Cancel, clicked after 500 ms, keeps it
        ' short of 100 attempts. The seed range allows for however many attempts ran before then.
        Dim Canceller As New Timer With {.Interval = 500}
        AddHandler Canceller.Tick, Sub()
                                       Canceller.Stop()
                                       CType(Main.Controls("butCancel"), Button).PerformClick()
                                   End Sub
        Canceller.Start()
        Dim Messages As List(Of String) = Generate()
        Canceller.Stop()
        Assert.Equal({"No Match found"}, Messages)
        Assert.InRange(Seed(), 1001, 1050)
    End Sub

    <Fact>
    Public Sub Generate_CanRunAgainOnTheSetupFileItRewrote()
        Generate()
        Assert.Equal({"Match has been found"}, Generate())
        Assert.Equal(1002, Seed())
    End Sub

    <Fact>
    Public Sub Generate_ReportsTheLastAttemptsOwnUniverse()
        Dim FromSecondSeed As String = Path.Combine(WorkFolder, "second.def")
        ' The copy's seed is one higher, so its single attempt runs with seed 1002, the seed of
        ' the original's second attempt. Equal status text shows that the report describes the
        ' last attempt's universe.
        File.WriteAllText(FromSecondSeed, File.ReadAllText(SetupFile).Replace(" 1000" & vbCrLf, " 1001" & vbCrLf))
        Main.Controls("txtMinIron").Text = "101"
        Main.Controls("txtSetupFile").Text = FromSecondSeed
        Generate()
        Dim OneAttempt As String = Status()

        Main.Controls("txtSetupFile").Text = SetupFile
        Main.Controls("txtMaxAttempts").Text = "2"
        Generate()
        Assert.Equal(OneAttempt, Status())
    End Sub

    <Fact>
    Public Sub Generate_CountsAHomeworldAsClosestToItsOwner()
        ' Planets at X 1000, 1010 and 1100 on one line; the homeworlds are the first and last, the
        ' second owned by player 2 (payload byte 1 is 8, with bit 2 also set).
        Dim Xy(88 + 12 - 1) As Byte
        ' X steps add up, so 0, 10 and 90 give offsets 0, 10 and 100 along a line at Y 500. The
        ' middle planet is 10 ly from the first homeworld and 90 ly from the second.
        Dim Steps As Integer() = {0, 10, 90}
        For i As Integer = 0 To 2
            BitConverter.GetBytes(Steps(i) + 500 * 1024).CopyTo(Xy, 84 + 4 * i)
        Next
        File.WriteAllBytes(Path.Combine(WorkFolder, "sample.xy"), Xy)
        ' Header bytes 8, 52 read little-endian give 13 × 1024 + 8, a type-13 record with an
        ' 8-byte payload. Each payload names a planet in byte 0 (0, then 2), skips no bytes, and
        ' gives 50 of every mineral.
        File.WriteAllBytes(Path.Combine(WorkFolder, "sample.hst"),
                           {8, 52, 0, 0, 128, 0, 0, 50, 50, 50, 8, 52, 2, 12, 128, 0, 0, 50, 50, 50})
        ' A generator that leaves the files as they are.
        Main.Controls("txtExecutable").Text = "/bin/true"
        Generate()
        Dim Lines As String() = Split(Status(), vbNewLine)
        ' The middle planet lies nearer player 1's homeworld, so player 1 counts it along with its
        ' own homeworld and gets 2. Player 2 counts only its own homeworld and gets 1.
        Assert.EndsWith("they have 2 planets closest to them", Lines(3))
        Assert.StartsWith("Nearest HW to player 2's HW is 100ly", Lines(4))
        Assert.EndsWith("they have 1 planets closest to them", Lines(4))
    End Sub
End Class
