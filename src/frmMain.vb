' Searches for a generated universe that meets the limits typed into the form. Each attempt raises
' the seed in the setup file and runs the host executable on that file. It then reads the
' generated .xy planet file and .hst file and measures each homeworld's distance to the nearest
' other homeworld, the number of planets closest to it, its distance from the universe centre and
' the lowest Iron, Bora and Germ concentrations. The search stops at the first attempt where every
' check passes, at the attempt limit, or when Cancel raises the shared AttemptNo to that limit.
' Settings are saved to and loaded from StarsUS.xml in the startup folder, and they are loaded
' when the form opens.
Imports System.IO

Public Class frmMain
    ''' <summary>
    ''' Counts the attempts of the current search. ButGenerate_Click resets it to 0 and tests it
    ''' against the limit on every pass, so butCancel_Click can stop the loop by raising it.
    ''' </summary>
    Private AttemptNo As Integer = 0

    ''' <summary>
    ''' Win32 call that writes the short form of lpszLongPath into the lpszShortPath buffer of
    ''' cchBuffer characters and returns the length of the result.
    ''' </summary>
    Private Declare Function GetShortPathName Lib "kernel32" Alias "GetShortPathNameA" (ByVal lpszLongPath As String, ByVal lpszShortPath As String, ByVal cchBuffer As Integer) As Integer

    ''' <summary>
    ''' Reads the seed, player count and star file name from the setup file once. Each attempt then
    ''' rewrites the setup file, runs the host, parses .xy and .hst, and clears FoundMatch if any
    ''' check fails.
    ''' </summary>
    Private Sub ButGenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButGenerate.Click
        Dim Records As String()
        Dim SetupFileReader As StreamReader
        Dim SetupFileText As String

        Dim FileName As String = txtSetupFile.Text

        Dim RandomSeed As UInt32 = Int(Rnd() * 65536 * 65536)
        Dim SeedPrefix As String = ""
        ' Index 0 ends as the smallest X and index 1 as the smallest Y. MaxX and MaxY hold the
        ' largest values.
        Dim Universesize(1) As Integer


        Dim FoundMatch As Boolean

        Dim Players As Integer

        Dim TempValue As String
        Dim ValueCounter As Integer
        ' Get Settings from .def file
        ' We need number of records, unique game seed!, the .xy filename.

        Universesize(0) = 10000
        Dim MaxX As Integer = 0
        Dim NoOfPlanets = 0
        Dim PlanetProperties(,) As Integer
        AttemptNo = 0


        Try
            SetupFileReader = File.OpenText(txtSetupFile.Text)
            SetupFileText = SetupFileReader.ReadToEnd
            ' Records is zero-based, so Records(1) is the second line of the file.
            Records = Split(SetupFileText, vbNewLine)

            'Split up Line 1 to modify game seed
            ValueCounter = 0
            ' The first three tokens are kept with trailing spaces as the prefix. For example, "a
            ' b c 500" gives the prefix "a b c " and the seed 500. With five tokens, or a
            ' non-numeric fourth token, the random seed stays. After the loop, TempValue holds the
            ' last token.
            For Each TempValue In Split(Records(1), " ")
                ValueCounter += 1
                If ValueCounter < 4 Then SeedPrefix = SeedPrefix & TempValue & " "
            Next
            If ValueCounter = 4 And IsNumeric(TempValue) Then
                RandomSeed = Int(TempValue)
            End If

            SetupFileReader.Close()

            'Deep breath - Now get the name of the stars file
            Players = Records(3)

            ' The star file name sits 12 lines past the player count. For example, Players = 4
            ' reads Records(16), the seventeenth line.
            FileName = Records(12 + Players)

            ' The extension is removed so that ".xy" and ".hst" can be appended later. A name
            ' shorter than three characters makes Substring throw, and the catch below handles it.
            If FileName.ToLower.Substring(Len(FileName) - 3) = ".xy" Then
                FileName = FileName.Substring(0, Len(FileName) - 3)
            End If


        Catch ex As Exception
            ' Any failure from opening the file to finding the name stops the search before the
            ' setup file is rewritten.
            MsgBox("There has been an error processing the .def file")
            Exit Sub
        End Try

        FoundMatch = False
        ' The text is converted to a number on each pass. If the cancel button sets AttemptNo to
        ' the limit, the loop ends after the current attempt.
        Do While Not FoundMatch And AttemptNo < txtMaxAttempts.Text 'Until we find a match,increment the seed!

            AttemptNo += 1
            ' Every check below can only set this to False, so the attempt matches only if all of
            ' them pass.
            FoundMatch = True
            ' The Y bounds and the lowest concentrations start afresh each attempt.
            Universesize(1) = 10000
            Dim MaxY As Integer = 0
            Dim LowestBoraConc As Integer = 0
            Dim LowestIronConc As Integer = 0
            Dim LowestGermConc As Integer = 0

            Try
                ' The first attempt therefore uses the file's seed plus 1. An increment past the
                ' UInt32 maximum throws, and the seed restarts at 0.
                RandomSeed += 1
            Catch

                RandomSeed = 0

            End Try

            Try

                ' The prefix keeps the first three tokens of the line and puts the new seed in
                ' fourth place.
                Records(1) = SeedPrefix & RandomSeed

                ' CreateText replaces the setup file. If writing fails, only a message is shown
                ' and the attempt still runs the host on whatever file is on disk.
                Dim objWriter As System.IO.StreamWriter = System.IO.File.CreateText(txtSetupFile.Text)
                ' The lines end as the file is split, on vbNewLine, whatever the platform.
                objWriter.NewLine = vbNewLine
                For Each Record As String In Records
                    objWriter.WriteLine(Record)
                Next
                objWriter.Close()

            Catch
                MsgBox("There was an error writing the modified .def file")
            End Try


            'Regardless of whether you need to form a new map - the Universe Centre  will change.
            Dim HostProcess As System.Diagnostics.Process

            Dim HostStartInfo As New System.Diagnostics.ProcessStartInfo
            ' The setup file is quoted so that a path with spaces stays one argument.
            HostStartInfo.Arguments = "-a """ & txtSetupFile.Text & """"
            HostStartInfo.FileName = txtExecutable.Text
            HostStartInfo.WorkingDirectory = System.IO.Path.GetDirectoryName(txtExecutable.Text)
            HostStartInfo.WindowStyle = ProcessWindowStyle.Hidden

            ' The host runs in a hidden window. WaitForExit blocks the UI thread until the host
            ' finishes, so the .xy and .hst files read below are the ones just generated.
            HostProcess = System.Diagnostics.Process.Start(HostStartInfo)

            HostProcess.WaitForExit()

            ' The label is cleared on each attempt, so it shows only the latest universe.
            lblStatus.Text = ""

            Try
                Dim fs As New FileStream(FileName & ".xy", FileMode.Open, FileAccess.Read)

                Dim buffer(fs.length - 1) As Byte

                ' Each planet takes four bytes after 88 bytes of other data. For example, a
                ' 488-byte file gives (488 - 88) / 4 = 100 planets.
                NoOfPlanets = (fs.length - 88) / 4
                fs.Read(buffer, 0, fs.length)
                fs.Close()

                ' Rows run from 0 to NoOfPlanets. Column 0 holds X and column 1 holds Y.
                ReDim PlanetProperties(NoOfPlanets, 2)


                For i As Integer = 0 To NoOfPlanets - 1

                    Dim PlanetRecord As UInt32 = 0
                    ' The record is read as three little-endian bytes starting at byte 84. The
                    ' fourth byte of each record is not read.
                    PlanetRecord = PlanetRecord + buffer(84 + i * 4)
                    PlanetRecord = PlanetRecord + buffer(85 + i * 4) * 256
                    PlanetRecord = PlanetRecord + buffer(86 + i * 4) * 65536


                    If i = 0 Then
                        ' Only the first planet gets a base of 1000. Each later planet adds a
                        ' non-negative 10-bit step to the previous X, so X never falls. For
                        ' example, records with low bits 5 and 3 give X = 1005 and then 1008. The
                        ' first X is therefore the minimum.
                        PlanetProperties(i, 0) = 1000 + (PlanetRecord And 1023)
                        Universesize(0) = PlanetProperties(i, 0)
                        MaxX = PlanetProperties(i, 0)
                    Else

                        PlanetProperties(i, 0) = PlanetProperties(i - 1, 0) + (PlanetRecord And 1023)
                        If MaxX < PlanetProperties(i, 0) Then MaxX = PlanetProperties(i, 0)

                    End If

                    ' Bits 10 to 21 are Y, shifted down by 1024, so Y ranges from 0 to 4095. For
                    ' example, a record of 3079 gives an X step of 7 and Y = 3. Universesize(1) starts at
                    ' 10000 so that it ends as the smallest Y.
                    PlanetProperties(i, 1) = ((PlanetRecord And 4193280) / 1024)
                    If Universesize(1) > PlanetProperties(i, 1) Then Universesize(1) = PlanetProperties(i, 1)
                    If MaxY < PlanetProperties(i, 1) Then MaxY = PlanetProperties(i, 1)

                Next

            Catch
                ' A failed read of the planet file ends the whole search, not just this attempt.
                MsgBox("There has been an error reading the .xy file")
                Exit Sub
            End Try


            ' The centre is the midpoint of the bounding box. For example, X from 1000 to 1501
            ' gives 1250.5, and the Integer conversion rounds half to even, giving 1250.
            Dim UniverseCentre(1) As Integer

            'Universe size
            UniverseCentre(0) = Universesize(0) + ((MaxX - Universesize(0)) / 2)
            UniverseCentre(1) = Universesize(1) + ((MaxY - Universesize(1)) / 2)

            Dim filelength As Integer
            Dim buffer2() As Byte


            Try
                ' The whole .hst file is loaded into buffer2, which is both scanned and written
                ' back below.
                Dim fs2 As New FileStream(FileName & ".hst", FileMode.Open, FileAccess.Read)
                filelength = fs2.length


                ReDim buffer2(fs2.length - 1)
                fs2.Read(buffer2, 0, fs2.length)


                fs2.Close()


            Catch
                MsgBox("There has been an error reading the .hst file")
                Exit Sub
            End Try

            'Array to hold the location of home planets.
            Dim HomePlanets(Players, 6) As Integer

            ' Each HomePlanets row is a player number. Column 0 is the planet's index into
            ' PlanetProperties, columns 1 to 3 feed the lowest Iron, Bora and Germ values, column
            ' 4 is the nearest other homeworld, column 5 counts the closest planets and column 6
            ' is the distance from the centre.
            Dim PlayerRecordNo As Integer
            Dim RecordLength
            Dim RecordType

            Dim RecordStart = 0
            PlayerRecordNo = 0
            ' The loop stops once two bytes or fewer remain.
            Do While RecordStart < filelength - 2
                ' Each record starts with a little-endian 16-bit header: the low 10 bits are the
                ' payload length and the high 6 bits are the type. For example, bytes 16 and 24
                ' give 6160, which is length 16 and type 6.
                RecordLength = ((buffer2(RecordStart) + buffer2(RecordStart + 1) * 256) Mod 1024)
                RecordType = ((buffer2(RecordStart) + buffer2(RecordStart + 1) * 256) \ 1024)

                Select Case RecordType
                    Case 6
                        ' Player records are counted from 1, so the first player record compares
                        ' as 1.
                        PlayerRecordNo += 1
                        ' An observer index of 0 never matches, because the counter is already at
                        ' least 1 here.
                        If PlayerRecordNo = cmbObserver.SelectedIndex Then
                            ' Payload byte 30 of the selected player is set to 127.
                            ' FileMode.Create truncates the file and the whole buffer is written
                            ' back. The scan then goes on over the same modified buffer.
                            buffer2(RecordStart + 2 + 30) = 127
                            Try


                                Dim ST As New FileStream(FileName & ".hst", FileMode.Create, FileAccess.Write)
                                ST.Write(buffer2, 0, filelength)
                                ST.Close()
                            Catch
                                MsgBox("Unable to update .hst file with new tech settings")
                                Exit Sub
                            End Try
                        End If
                    Case 13

                        ' Records whose second payload byte is 128 or more are skipped.
                        If buffer2(RecordStart + 2 + 1) >= 128 Then
                        Else
                            'Home planet is stored as run length encoding with index of planet name, = start of planets in this galaxy (starmap file) order.
                            Dim HomeWorldCode As Integer = buffer2(RecordStart + 2) + (buffer2(RecordStart + 2 + 1) And 3) * 256
                            ' The planet index is the first byte plus the low two bits of the
                            ' second byte times 256, and the owner is the second byte divided by
                            ' 8. For example, bytes 42 and 25 give planet 298 and owner 3.
                            Dim HomeWorldOwner As Integer = buffer2(RecordStart + 2 + 1) \ 8
                            ' Only records with bit 7 of the third payload byte set are treated as
                            ' homeworlds.
                            If (buffer2(RecordStart + 2 + 2) And 128) = 0 Then

                                'Planet is not a homeworld
                            Else


                                HomePlanets(HomeWorldOwner, 0) = HomeWorldCode
                                ' DecodeLength of payload byte 4 gives the number of bytes to skip
                                ' before the three concentration bytes at offsets 5, 6 and 7.
                                HomePlanets(HomeWorldOwner, 1) = buffer2(RecordStart + 2 + 5 + DecodeLength(buffer2(RecordStart + 2 + 4)))
                                HomePlanets(HomeWorldOwner, 2) = buffer2(RecordStart + 2 + 6 + DecodeLength(buffer2(RecordStart + 2 + 4)))
                                HomePlanets(HomeWorldOwner, 3) = buffer2(RecordStart + 2 + 7 + DecodeLength(buffer2(RecordStart + 2 + 4)))

                                ' The planet index follows the record order of the .xy file, so it
                                ' can index PlanetProperties directly.
                                Dim HomeWorldX As Integer = PlanetProperties(HomePlanets(HomeWorldOwner, 0), 0)
                                Dim HomeWorldY As Integer = PlanetProperties(HomePlanets(HomeWorldOwner, 0), 1)


                                'Distance formula.
                                'Record distance difference from universe centre.
                                HomePlanets(HomeWorldOwner, 6) = Math.Sqrt((Math.Abs(HomeWorldX - UniverseCentre(0)) * Math.Abs(HomeWorldX - UniverseCentre(0))) + (Math.Abs(HomeWorldY - UniverseCentre(1)) * Math.Abs(HomeWorldY - UniverseCentre(1))))


                                ' Zero means no value yet, so the first homeworld sets each
                                ' minimum and later homeworlds can only lower it.
                                If LowestIronConc = 0 Then
                                    LowestIronConc = HomePlanets(HomeWorldOwner, 1)
                                Else
                                    If LowestIronConc > HomePlanets(HomeWorldOwner, 1) Then LowestIronConc = HomePlanets(HomeWorldOwner, 1)
                                End If

                                If LowestBoraConc = 0 Then
                                    LowestBoraConc = HomePlanets(HomeWorldOwner, 2)
                                Else
                                    If LowestBoraConc > HomePlanets(HomeWorldOwner, 2) Then LowestBoraConc = HomePlanets(HomeWorldOwner, 2)
                                End If

                                If LowestGermConc = 0 Then
                                    LowestGermConc = HomePlanets(HomeWorldOwner, 3)
                                Else
                                    If LowestGermConc > HomePlanets(HomeWorldOwner, 3) Then LowestGermConc = HomePlanets(HomeWorldOwner, 3)
                                End If
                            End If
                        End If
                End Select
                ' The next header follows the 2 header bytes and the payload.
                RecordStart = RecordStart + 2 + RecordLength
            Loop
            'For each homeworld, we need to find the nearest planets to each homeworld.

            Try

                ' Each player's column 4 becomes the smallest distance to any other player's
                ' homeworld. With fewer than two players it stays 0.
                For i As Integer = 0 To Players - 1


                    For j As Integer = 0 To Players - 1
                        If i <> j Then
                            Dim I_W = PlanetProperties(HomePlanets(i, 0), 0)
                            Dim J_W = PlanetProperties(HomePlanets(j, 0), 0)

                            Dim I_H = PlanetProperties(HomePlanets(i, 0), 1)
                            Dim J_H = PlanetProperties(HomePlanets(j, 0), 1)


                            ' The Euclidean distance is rounded to an Integer. For example,
                            ' offsets of 3 and 4 give 5.
                            Dim Dist As Integer = Math.Sqrt((Math.Abs(I_W - J_W) * Math.Abs(I_W - J_W)) + (Math.Abs(I_H - J_H) * Math.Abs(I_H - J_H)))

                            If HomePlanets(i, 4) = 0 Then
                                HomePlanets(i, 4) = Dist
                            Else
                                If Dist < HomePlanets(i, 4) Then
                                    HomePlanets(i, 4) = Dist

                                End If
                            End If

                        End If

                    Next

                Next
            Catch ex As Exception
                MsgBox("There was an error generating distance to neareast homeworlds")
            End Try

            'Then we need to compare the different galaxies.

            Try
                ' Each planet is credited to its nearest homeworld, and a tie goes to the lower
                ' player index because the test is a strict less-than. A homeworld lies at
                ' distance 0 from itself, so it counts for its own owner.
                For i As Integer = 0 To NoOfPlanets - 1
                    Dim MinDistance As Integer = 0
                    Dim MinDistanceLoc As Integer = 0
                    For j As Integer = 0 To Players - 1
                        Dim I_W = PlanetProperties(i, 0)
                        Dim J_W = PlanetProperties(HomePlanets(j, 0), 0)

                        Dim I_H = PlanetProperties(i, 1)
                        Dim J_H = PlanetProperties(HomePlanets(j, 0), 1)


                        Dim Dist As Integer = Math.Sqrt((Math.Abs(I_W - J_W) * Math.Abs(I_W - J_W)) + (Math.Abs(I_H - J_H) * Math.Abs(I_H - J_H)))
                        If j = 0 Then
                            MinDistance = Dist
                            MinDistanceLoc = j
                        Else
                            If Dist < MinDistance Then
                                MinDistance = Dist
                                MinDistanceLoc = j
                            End If
                        End If
                    Next
                    HomePlanets(MinDistanceLoc, 5) = HomePlanets(MinDistanceLoc, 5) + 1
                Next
            Catch ex As Exception
                MsgBox("There was an error generating distance to neareast homeworlds")
            End Try


            'First compare all of the Solar systems to see if they meet our criteria

            Try
                'Find the solar system owned by player 0.
                Dim MaxDist As Integer = HomePlanets(0, 4)
                ' Both extremes start from player 0. The loop widens them, so their difference is
                ' the spread of the nearest-homeworld distances. For example, distances of 80, 95
                ' and 110 give a spread of 30, which fails a range of 20.
                Dim MinDist As Integer = HomePlanets(0, 4)

                For I As Integer = 0 To Players - 1

                    ' The text is converted to a number for the comparison. Non-numeric text
                    ' throws, and the catch clears FoundMatch, so an unchecked universe never
                    ' passes.
                    If HomePlanets(I, 4) < txtMinDistance.Text Then FoundMatch = False
                    If HomePlanets(I, 4) > txtMaxDistance.Text Then FoundMatch = False

                    If HomePlanets(I, 4) > MaxDist Then MaxDist = HomePlanets(I, 4)
                    If HomePlanets(I, 4) < MinDist Then MinDist = HomePlanets(I, 4)


                Next

                ' Besides per-player bounds, the attempt fails when the players differ by more
                ' than the allowed range.
                If MaxDist - MinDist > txtDistanceRange.Text Then FoundMatch = False

            Catch
                FoundMatch = False

            End Try


            Try
                ' The planet counts from column 5 get the same per-player bounds and spread test.
                Dim MaxPlanets As Integer = HomePlanets(0, 5)
                Dim MinPlanets As Integer = HomePlanets(0, 5)

                For I As Integer = 0 To Players - 1

                    If HomePlanets(I, 5) < txtMinPlanets.Text Then FoundMatch = False
                    If HomePlanets(I, 5) > txtMaxPlanets.Text Then FoundMatch = False

                    If HomePlanets(I, 5) > MaxPlanets Then MaxPlanets = HomePlanets(I, 5)
                    If HomePlanets(I, 5) < MinPlanets Then MinPlanets = HomePlanets(I, 5)


                Next

                If MaxPlanets - MinPlanets > txtPlanetRange.Text Then FoundMatch = False

            Catch
                FoundMatch = False

            End Try

            'Now check the distance from the universe centre.

            Try
                ' Distances from the centre in column 6 get the same per-player bounds and spread
                ' test.
                Dim MaxCentre As Integer = HomePlanets(0, 6)
                Dim MinCentre As Integer = HomePlanets(0, 6)

                For I As Integer = 0 To Players - 1

                    If HomePlanets(I, 6) < txtMinCentre.Text Then FoundMatch = False
                    If HomePlanets(I, 6) > txtMaxCentre.Text Then FoundMatch = False

                    If HomePlanets(I, 6) > MaxCentre Then MaxCentre = HomePlanets(I, 6)
                    If HomePlanets(I, 6) < MinCentre Then MinCentre = HomePlanets(I, 6)

                Next

                If MaxCentre - MinCentre > txtCentreRange.Text Then FoundMatch = False

            Catch
                FoundMatch = False

            End Try


            Try
                ' These are minima over all homeworlds, so passing means every homeworld's value
                ' is at or above the lowest allowed value.
                If LowestIronConc < txtMinIron.Text Or LowestIronConc > txtMaxIron.Text Then FoundMatch = False
                If LowestBoraConc < txtMinBora.Text Or LowestBoraConc > txtMaxBora.Text Then FoundMatch = False
                If LowestGermConc < txtMinGerm.Text Or LowestGermConc > txtMaxGerm.Text Then FoundMatch = False
            Catch
                FoundMatch = False

            End Try

            Try
                ' The summary is built from this attempt's values. Any error while building it is
                ' ignored, so it never affects the match result.
                lblStatus.Text = lblStatus.Text & "Universe Size=" & Universesize(0) & "," & Universesize(1) & " to " & MaxX & "," & MaxY & vbNewLine
                lblStatus.Text = lblStatus.Text & "Universe Centre=" & UniverseCentre(0) & "," & UniverseCentre(1) & vbNewLine
                lblStatus.Text = lblStatus.Text & "Iron=" & LowestIronConc & ",Bora=" & LowestBoraConc & ",Germ=" & LowestGermConc & vbNewLine
                For Player As Integer = 0 To Players - 1
                    lblStatus.Text = lblStatus.Text & "Nearest HW to player " & Player + 1 & "'s HW is " & HomePlanets(Player, 4) & "ly (" & HomePlanets(Player, 6) & "ly from Centre) and they have " & HomePlanets(Player, 5) & " planets closest to them" & vbNewLine
                Next
            Catch

            End Try

            ' This lets the label repaint and lets a Cancel click run before the next attempt
            ' starts.
            Application.DoEvents()

        Loop

        ' The result is that of the last attempt. On a match, the setup, .xy and .hst files left
        ' on disk are the ones from that attempt.
        If FoundMatch = True Then
            MsgBox("Match has been found")
        Else
            MsgBox("No Match found")
        End If
    End Sub

    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        ' Setting the counter to the limit makes the loop condition fail on its next test. A
        ' non-numeric limit throws here.
        AttemptNo = txtMaxAttempts.Text
    End Sub

    Private Sub MenuStrip1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuStrip1.ItemClicked

        ' Items are chosen by their upper-cased Tag. Only ABOUT has an action here.
        Select Case UCase(e.ClickedItem.Tag)
            Case "ABOUT"
                dlgAbout.ShowDialog()
            Case "SAVESETTINGS"
        End Select

        Debug.Print(CStr(e.ClickedItem.Tag))
    End Sub

    ''' <summary>
    ''' Writes every search setting as a single row of the Settings table in StarsUS.xml, using the
    ''' table and column names that LoadSettings reads.
    ''' </summary>
    Private Sub SaveSettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveSettingsToolStripMenuItem.Click

        Dim SettingsDS As New DataSet("StarsUS")


        SettingsDS.Tables.Add("Settings")
        SettingsDS.Tables("Settings").Columns.Add("ExecutableName", Type.GetType("System.String"))
        SettingsDS.Tables("Settings").Columns.Add("SetupFile", Type.GetType("System.String"))
        SettingsDS.Tables("Settings").Columns.Add("MaxAttempts", Type.GetType("System.Int32"))
        SettingsDS.Tables("Settings").Columns.Add("ObserverRace", Type.GetType("System.Int32"))
        SettingsDS.Tables("Settings").Columns.Add("MinDistance", Type.GetType("System.Int32"))
        SettingsDS.Tables("Settings").Columns.Add("MaxDistance", Type.GetType("System.Int32"))
        SettingsDS.Tables("Settings").Columns.Add("DistanceRange", Type.GetType("System.Int32"))
        SettingsDS.Tables("Settings").Columns.Add("MinPlanets", Type.GetType("System.Int32"))
        SettingsDS.Tables("Settings").Columns.Add("MaxPlanets", Type.GetType("System.Int32"))
        SettingsDS.Tables("Settings").Columns.Add("PlanetRange", Type.GetType("System.Int32"))
        SettingsDS.Tables("Settings").Columns.Add("MinCentre", Type.GetType("System.Int32"))
        SettingsDS.Tables("Settings").Columns.Add("MaxCentre", Type.GetType("System.Int32"))
        SettingsDS.Tables("Settings").Columns.Add("CentreRange", Type.GetType("System.Int32"))
        SettingsDS.Tables("Settings").Columns.Add("MinIron", Type.GetType("System.Int32"))
        SettingsDS.Tables("Settings").Columns.Add("MaxIron", Type.GetType("System.Int32"))
        SettingsDS.Tables("Settings").Columns.Add("MinBora", Type.GetType("System.Int32"))
        SettingsDS.Tables("Settings").Columns.Add("MaxBora", Type.GetType("System.Int32"))
        SettingsDS.Tables("Settings").Columns.Add("MinGerm", Type.GetType("System.Int32"))
        SettingsDS.Tables("Settings").Columns.Add("MaxGerm", Type.GetType("System.Int32"))



        Dim tempRow As DataRow

        tempRow = SettingsDS.Tables("Settings").NewRow
        tempRow("ExecutableName") = txtExecutable.Text

        tempRow("SetupFile") = txtSetupFile.Text
        ' The Int32 columns convert the text on assignment, so a non-numeric box throws before the
        ' file is written.
        tempRow("MaxAttempts") = txtMaxAttempts.Text
        tempRow("ObserverRace") = cmbObserver.SelectedIndex

        tempRow("MinDistance") = txtMinDistance.Text
        tempRow("MaxDistance") = txtMaxDistance.Text
        tempRow("DistanceRange") = txtDistanceRange.Text

        tempRow("MinPlanets") = txtMinPlanets.Text
        tempRow("MaxPlanets") = txtMaxPlanets.Text
        tempRow("PlanetRange") = txtPlanetRange.Text

        tempRow("MinCentre") = txtMinCentre.Text
        tempRow("MaxCentre") = txtMaxCentre.Text
        tempRow("CentreRange") = txtCentreRange.Text

        tempRow("MinIron") = txtMinIron.Text
        tempRow("MaxIron") = txtMaxIron.Text
        tempRow("MinBora") = txtMinBora.Text
        tempRow("MaxBora") = txtMaxBora.Text
        tempRow("MinGerm") = txtMinGerm.Text
        tempRow("MaxGerm") = txtMaxGerm.Text


        SettingsDS.Tables("Settings").Rows.Add(tempRow)
        ' WriteXml overwrites any earlier file in the startup folder.
        SettingsDS.WriteXml(Application.StartupPath & "\StarsUS.xml")
    End Sub

    ''' <summary>
    ''' Restores the boxes from the first row that SaveSettingsToolStripMenuItem_Click wrote.
    ''' </summary>
    Public Sub LoadSettings()

        ' Any failure, such as a missing file, is ignored. Boxes set before the failure keep their
        ' loaded values and the rest keep their current ones.
        Try
            Dim SettingsDS As New DataSet
            ' With no schema in the file, ReadXml infers the columns, so the values come back as
            ' text.
            SettingsDS.ReadXml(Application.StartupPath & "\StarsUS.xml")

            Dim tempRow As DataRow = SettingsDS.Tables("Settings").Rows(0)

            txtExecutable.Text = tempRow("ExecutableName")

            txtSetupFile.Text = tempRow("SetupFile")
            txtMaxAttempts.Text = tempRow("MaxAttempts")
            ' The stored index is converted back to an Integer for SelectedIndex.
            cmbObserver.SelectedIndex = tempRow("ObserverRace")

            txtMinDistance.Text = tempRow("MinDistance")
            txtMaxDistance.Text = tempRow("MaxDistance")
            txtDistanceRange.Text = tempRow("DistanceRange")

            txtMinPlanets.Text = tempRow("MinPlanets")
            txtMaxPlanets.Text = tempRow("MaxPlanets")
            txtPlanetRange.Text = tempRow("PlanetRange")

            txtMinCentre.Text = tempRow("MinCentre")
            txtMaxCentre.Text = tempRow("MaxCentre")
            txtCentreRange.Text = tempRow("CentreRange")

            txtMinIron.Text = tempRow("MinIron")
            txtMaxIron.Text = tempRow("MaxIron")
            txtMinBora.Text = tempRow("MinBora")
            txtMaxBora.Text = tempRow("MaxBora")
            txtMinGerm.Text = tempRow("MinGerm")
            txtMaxGerm.Text = tempRow("MaxGerm")
        Catch ex As Exception

        End Try

    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Settings are loaded as the form opens, so a saved search is ready before the first
        ' click.
        LoadSettings()
    End Sub


    ''' <summary>
    ''' Sums the three 2-bit fields in bits 0 to 5, for a result from 0 to 9. For example, 27 gives
    ''' 3 + 2 + 1 = 6.
    ''' </summary>
    Private Function DecodeLength(ByVal LengthByte As Byte) As Integer
        Dim TempLength As Integer = LengthByte And 3
        TempLength = TempLength + ((LengthByte And 12) / 4)
        TempLength = TempLength + ((LengthByte And 48) / 16)
        Return TempLength
    End Function
End Class
