Imports PackageIO
Public Class Health
    Dim FilePath As String
    Dim InfAmmo, MaxLoot, NumSlots, MaxMoney As String
    Dim MaxLoot1, fBarXP, fBarXP1, fBarTotalXP As String
    Dim fCurrentLevel, fAvailableUpgradeLevels, setPlayerProgressionLevel As String
    Dim Money, Money1, Stat, enable, enable1, AutoD, AutoR, a As String
    Private Sub Read()
        Dim reader = New Reader(FilePath, Endian.Little)
        ' Each value starts 5 bytes past the first match of its marker; any later matches are
        ' ignored.
        Stat = reader.SearchString("B5B51156")(0) + 5
        reader.Position = Stat
        TextBox6.Text = reader.ReadSingle
        a = reader.SearchString("9951")(0) + 5
        reader.Position = a
        TextBox5.Text = reader.ReadSingle
        reader.Close()
    End Sub
    Private Sub WriteFile()
        ' Uses the offsets Read found, so Read must run first on this same file.
        ' CSng throws on non-numeric or out-of-range text, here before anything is written.
        Dim Values() As Single = {CSng(TextBox5.Text), CSng(TextBox6.Text)}
        Dim Writer = New Writer(FilePath, Endian.Little)
        Writer.Position = a
        Writer.WriteSingle(Values(0))
        Writer.Position = Stat
        Writer.WriteSingle(Values(1))
        Writer.Close()
    End Sub
    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        With OFD
            .Title = "Title"
        End With
        If OFD.ShowDialog() = True Then
            FilePath = OFD.FileName
            Try
                Read()
                MessageBox.Show(OFD.FileName)
            Catch ex As IndexOutOfRangeException
                ' A marker is missing from this file, so there is nothing to save to.
                FilePath = Nothing
            End Try
        End If
        Button3.IsEnabled = FilePath IsNot Nothing

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Button3.Click
        Try
            WriteFile()
            MsgBox("Successfully Modded")
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
