' Stand-in for the game's universe generator, which can't be had here. Run as
' "UniverseGenerator.exe -a <setup file>", it draws a universe from the seed in the setup file and
' writes the .xy and .hst files in the layout that frmMain reads. The same seed gives the same
' universe.
Imports System.IO

Module UniverseGenerator

    Sub Main(ByVal Args As String())
        Dim SetupFile As String = Path.GetFullPath(Args(Array.IndexOf(Args, "-a") + 1))
        Dim Records As String() = File.ReadAllLines(SetupFile)
        Dim Fields As String() = Records(1).Split(" "c)
        Dim Seed As UInt32 = UInt32.Parse(Fields(Fields.Length - 1))
        Dim Players As Integer = Integer.Parse(Records(3))
        ' A relative .xy name is taken against the setup file's folder.
        Dim XyFile As String = Path.Combine(Path.GetDirectoryName(SetupFile), Records(12 + Players))

        Dim Rand As New Random(CInt(Seed Mod Integer.MaxValue))
        Dim NoOfPlanets As Integer = Rand.Next(24, 33) * Players
        Dim Size As Integer = 800

        ' .xy: 84 bytes before the planets, then 4 bytes a planet (low 10 bits the X step from the
        ' planet before, bits 10 to 21 the Y), then 4 bytes after them.
        Dim Xy(88 + 4 * NoOfPlanets - 1) As Byte
        For i As Integer = 0 To NoOfPlanets - 1
            Dim Planet As Integer = Rand.Next(1, 2 * Size \ NoOfPlanets) + (1000 + Rand.Next(Size)) * 1024
            BitConverter.GetBytes(Planet).CopyTo(Xy, 84 + 4 * i)
        Next
        File.WriteAllBytes(XyFile, Xy)

        Dim Homeworlds As New List(Of Integer)
        Do While Homeworlds.Count < Players
            Dim Index As Integer = Rand.Next(NoOfPlanets)
            If Not Homeworlds.Contains(Index) Then Homeworlds.Add(Index)
        Loop

        ' .hst: a player record (type 6) for each player, then a planet record (type 13) for each
        ' homeworld.
        Dim Hst As New MemoryStream
        For Player As Integer = 0 To Players - 1
            WriteRecord(Hst, 6, New Byte(31) {})
        Next
        For Player As Integer = 0 To Players - 1
            ' Payload byte 4 is a length byte; this one's low two bits give the bytes skipped
            ' before the iron, boranium and germanium concentrations.
            Dim Skip As Integer = Rand.Next(4)
            Dim Payload(7 + Skip) As Byte
            Payload(0) = Homeworlds(Player) And 255
            Payload(1) = Player * 8 + (Homeworlds(Player) >> 8)
            Payload(2) = 128
            Payload(4) = Skip
            For Mineral As Integer = 5 To 7
                Payload(Mineral + Skip) = Rand.Next(1, 101)
            Next
            WriteRecord(Hst, 13, Payload)
        Next
        File.WriteAllBytes(Path.ChangeExtension(XyFile, ".hst"), Hst.ToArray)
    End Sub

    ' A record is a 16-bit little-endian header (low 10 bits the payload's length, high 6 bits
    ' the type) followed by its payload.
    Private Sub WriteRecord(ByVal Output As Stream, ByVal RecordType As Integer, ByVal Payload As Byte())
        Output.Write(BitConverter.GetBytes(CUShort(RecordType * 1024 + Payload.Length)), 0, 2)
        Output.Write(Payload, 0, Payload.Length)
    End Sub

End Module
