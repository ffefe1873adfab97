' Drives the form as the program does: New Main(), shown so that Load runs, paths typed in, Encode clicked.
Public Class MainTests
    Implements IDisposable

    ''' <summary>
    ''' A fresh randomly named temp directory keeps each test's files apart from every other test.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly source, destination, diff As String
    Private ReadOnly form As New VBDotNet2005Sample.Main()

    Public Sub New()
        Directory.CreateDirectory(dir)
        ' Seed 1 makes the 40000 source bytes the same on every run.
        Dim a(39999) As Byte
        Dim random As New Random(1)
        random.NextBytes(a)
        Dim b As Byte() = CType(a.Clone(), Byte())
        ' Inverts the bytes at 0, 5000, …, 35000, so the destination differs from the source in
        ' exactly eight places.
        For i As Integer = 0 To b.Length - 1 Step 5000
            b(i) = b(i) Xor CByte(&HFF)
        Next
        source = Path.Combine(dir, "source.bin")
        destination = Path.Combine(dir, "destination.bin")
        diff = Path.Combine(dir, "diff.bin")
        File.WriteAllBytes(source, a)
        File.WriteAllBytes(destination, b)
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        ' The recursive delete also removes the three files written into the directory.
        Directory.Delete(dir, True)
    End Sub

    ' Clicks Encode, and closes the message box that it opens so that no test hangs.
    Private Sub Encode(ByVal src As String)
        form.Controls("Source").Text = src
        form.Controls("Destination").Text = destination
        form.Controls("Diff").Text = diff
        ' This Tick runs on the UI thread inside the message box's modal loop, so it can close the
        ' box while PerformClick has not yet returned.
        Dim closer As New Timer With {.Interval = 100}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms
                                        If f.Modal Then
                                            ' Stopping first means the handler closes at most one
                                            ' modal form.
                                            closer.Stop()
                                            f.Close()
                                            Exit For
                                        End If
                                    Next
                                End Sub
        closer.Start()
        CType(form.Controls("btnEncode"), Button).PerformClick()
        closer.Dispose()
    End Sub

    Private ReadOnly Property Progress As Integer
        Get
            Return CType(form.Controls("Progress"), ProgressBar).Value
        End Get
    End Property

    <Fact>
    Public Sub Start_LoadCreatesEngine()
        ' The engine is held in a non-public instance property, so it is read by reflection.
        Dim engine = CType(GetType(VBDotNet2005Sample.Main).GetProperty("objDeltaMax", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form), DeltaMAX.Patch)
        Assert.NotNull(engine)
        Assert.Equal("DEMO", engine.LicenseKey)
    End Sub

    <Fact>
    Public Sub Encode_WritesSmallDiffAndProgressReaches100()
        Encode(source)
        ' With only eight changed bytes, the diff must be under 4000 bytes, a tenth of 40000.
        Assert.True(New FileInfo(diff).Length < New FileInfo(destination).Length \ 10)
        Assert.Equal(100, Progress)
    End Sub

    <Fact>
    Public Sub Encode_MissingSourceWritesNoDiff()
        Encode(Path.Combine(dir, "missing.bin"))
        ' A missing source file must produce no diff file and leave the bar at 0.
        Assert.False(File.Exists(diff))
        Assert.Equal(0, Progress)
    End Sub

End Class
