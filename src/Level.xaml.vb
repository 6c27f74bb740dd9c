Imports System.Windows
Imports PackageIO
Partial Public Class Level
    Dim FilePath As String
    Dim InfAmmo, MaxLoot, NumSlots, MaxMoney, MaxLoot1, fBarXP, fBarXP1, fBarTotalXP, fCurrentLevel,
    fAvailableUpgradeLevels, setPlayerProgressionLevel, Money, Money1, Stat, enable, enable1, AutoD, AutoR As String

    Private Sub Read()
        Dim Reader As New PackageIO.Reader(FilePath, 1, 0, IO.FileAccess.Read, IO.FileShare.ReadWrite)
        fCurrentLevel = Reader.SearchString("FCA43B0B", 3)(0) + 5
        ' Each value starts 5 bytes past the first match of its marker; WriteFile overwrites the
        ' same four bytes.
        Reader.Position = fCurrentLevel
        TextBox1.Text = Reader.ReadInt32
        fAvailableUpgradeLevels = Reader.SearchString("7874958E", 3)(0) + 5
        Reader.Position = fAvailableUpgradeLevels
        TextBox2.Text = Reader.ReadInt32
        setPlayerProgressionLevel = Reader.SearchString("4A135C3F", 3)(0) + 5
        Reader.Position = setPlayerProgressionLevel
        TextBox3.Text = Reader.ReadInt32
        Reader.Close()
    End Sub

    Private Sub WriteFile()
        ' The text converts implicitly to Integer, so non-numeric or out-of-range input raises an
        ' exception, here before anything is written.
        Dim Values() As Integer = {TextBox1.Text, TextBox2.Text, TextBox3.Text}
        Dim Writer As New PackageIO.Writer(FilePath, 1, 0, IO.FileMode.Open, IO.FileAccess.Write, IO.FileShare.ReadWrite)
        Writer.Position() = fCurrentLevel
        Writer.WriteInt32(Values(0))
        Writer.Position() = fAvailableUpgradeLevels
        Writer.WriteInt32(Values(1))
        Writer.Position() = setPlayerProgressionLevel
        Writer.WriteInt32(Values(2))
        Writer.Close()
    End Sub

    Public Sub New()
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        GlobalVariables.OFD.Title = "Title"
        ' FilePath and the offsets are set only here, so Save depends on this dialog being
        ' confirmed.
        If GlobalVariables.OFD.ShowDialog = True Then : FilePath = GlobalVariables.OFD.FileName
            Try
                Read()
                MessageBox.Show(GlobalVariables.OFD.FileName)
            Catch ex As IndexOutOfRangeException
                ' A marker is missing from this file, so there is nothing to save to.
                FilePath = Nothing
            End Try
        End If
        Button3.IsEnabled = FilePath IsNot Nothing
    End Sub

    Private Sub Button3_Click(sender As Object, e As RoutedEventArgs) Handles Button3.Click
        Try
            WriteFile()
            MsgBox("Successfully Modded")
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
