Imports System.IO
Imports System.Linq
Imports System.Threading
Imports System.Windows.Forms
Imports metaIPod
Imports Xunit

''' <summary>
''' The phone is watched on another thread, so each test waits on events with a timeout rather than
''' checking at once.
''' </summary>
Public Class IPhoneInterfaceTests

    Private Shared Sub WriteSongs(ByVal phone As TestPhone, Optional ByVal jailbroken As Boolean = False)
        ' Both tracks sit in the master playlist, whose title becomes the device's title.
        phone.WriteITunesDB({New PodDBWriter.Track With {.Id = 1, .Name = "One", .Location = ":iTunes_Control:Music:F00:ABCD.mp3"},
                             New PodDBWriter.Track With {.Id = 2, .Name = "Two", .Location = ":iTunes_Control:Music:F01:EFGH.mp3"}},
                            {New PodDBWriter.Playlist("Dev's iPhone", True, 1, 2)}, jailbroken)
    End Sub

    <Fact>
    Public Sub ConnectingAPhoneListsItAndRaisesIPhoneFound()
        Using phone As New TestPhone
            WriteSongs(phone)
            Dim iPhone As New IPhoneInterface
            ' The event is raised on the watcher thread, and ManualResetEventSlim lets the test
            ' block on it until a deadline.
            Dim found As New ManualResetEventSlim
            AddHandler iPhone.iPhoneFound, Sub() found.Set()

            phone.Plug()

            ' Wait returns False after TestPhone.Timeout, 10000 ms, so a missing event fails the
            ' assertion instead of hanging the run.
            Assert.True(found.Wait(TestPhone.Timeout))
            ' TestPhone cleared iPodList, so plugging in exactly one phone must leave exactly one
            ' entry.
            Dim pod As PodObject = GlobalVars.iPodList.Cast(Of PodObject).Single()
            Assert.True(pod.isIPhone)
            Assert.Equal("Dev's iPhone", pod.title)
            Assert.Equal({"One", "Two"}, pod.podDatabase.trackData.Select(Function(t) t.Name))
            Assert.Null(pod.podArtwork) ' the phone has no ArtworkDB
        End Using
    End Sub

    <Fact>
    Public Sub RemovingThePhoneRaisesIPhoneIsDisconnectedAndPluggingItBackConnectsIt()
        Using phone As New TestPhone
            ' A jailbroken phone keeps its databases under the rootFromJailbreak folder inside the
            ' phone's root.
            WriteSongs(phone, True)
            Dim iPhone = phone.Connect()
            Dim disconnected As New ManualResetEventSlim, found As New ManualResetEventSlim, nowConnected As New ManualResetEventSlim
            AddHandler iPhone.iPhoneIsDisconnected, Sub() disconnected.Set()
            AddHandler iPhone.iPhoneFound, Sub() found.Set()
            AddHandler iPhone.iPhoneIsNowConnected, Sub() nowConnected.Set()

            ' Deleting the phone's folder is how the test unplugs it.
            Directory.Delete(phone.Root, True)

            Assert.True(disconnected.Wait(TestPhone.Timeout))
            Assert.False(nowConnected.IsSet) ' not on the first connection
            ' Plug moves the unplugged folder, which the first Plug used up, so the databases are
            ' written again first.
            WriteSongs(phone, True)
            phone.Plug()
            Assert.True(found.Wait(TestPhone.Timeout))
            Assert.True(nowConnected.Wait(TestPhone.Timeout))
            ' The entry from the first connection stays beside the new one.
            Assert.Equal(2, GlobalVars.iPodList.Count) ' MainWindow removes a disconnected phone, not IPhoneInterface
            ' Only these two are reset, so the waits below see only new events; nowConnected is
            ' not awaited again.
            disconnected.Reset() : found.Reset()
            Directory.Delete(phone.Root, True)
            Assert.True(disconnected.Wait(TestPhone.Timeout))
            WriteSongs(phone) ' then a phone that is not jailbroken
            phone.Plug()
            Assert.True(found.Wait(TestPhone.Timeout))
            ' The third entry is not jailbroken because its database lay outside the jailbreak
            ' folder.
            Assert.Equal({True, True, False}, GlobalVars.iPodList.Cast(Of PodObject).Select(Function(p) p.isJailbreaked))
        End Using
    End Sub

    <Fact>
    Public Sub APhoneWithoutAnITunesDBShowsCouldNotFindITunesDB()
        Using phone As New TestPhone
            ' An earlier phone's copy must not stand in for this one.
            Directory.CreateDirectory(GlobalVars.tempFileFolderLocation)
            ' A stale iTunesDB in the temp folder has to be deleted rather than read as this
            ' phone's.
            File.WriteAllText(GlobalVars.tempFileFolderLocation & "iTunesDB", "earlier phone")
            Dim iPhone As New IPhoneInterface
            Dim found As New ManualResetEventSlim
            AddHandler iPhone.iPhoneFound, Sub() found.Set()

            phone.Plug()

            Dim dialog = ShownDialog()
            ' The dialog belongs to the watcher thread, so it is closed through Invoke on that
            ' thread.
            dialog.Invoke(New MethodInvoker(AddressOf dialog.Close))
            Assert.False(File.Exists(GlobalVars.tempFileFolderLocation & "iTunesDB"))
            Assert.False(found.IsSet)
            Assert.Empty(GlobalVars.iPodList)
        End Using
    End Sub

    ' The dialog is shown from the phone's watcher thread; this waits until it is in OpenForms.
    Private Shared Function ShownDialog() As DLG_couldNotFindITunesDB
        Dim deadline = DateTime.Now.AddMilliseconds(TestPhone.Timeout)
        Do
            Try
                ' Only a dialog already visible counts, not one still being created.
                Dim dialog = Application.OpenForms.OfType(Of DLG_couldNotFindITunesDB)().FirstOrDefault(Function(f) f.Visible)
                If dialog IsNot Nothing Then Return dialog
            Catch ex As InvalidOperationException ' OpenForms changed by the other thread meanwhile
            End Try
            ' The check fails once the deadline passes; until then it polls every 20 ms.
            Assert.True(DateTime.Now < deadline, "no dialog shown")
            Thread.Sleep(20)
        Loop
    End Function

End Class
