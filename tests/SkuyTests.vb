''' <summary>
''' These tests drive a Skuy form, which is never shown, through the stub browser and feed it
''' temporary files by file URI. Loads through Browser.Load run the stub's fetch, then
''' OnBeforeDownload, then each OnDownloadUpdated in turn. Other tests call the Unduhan and Popup
''' handlers directly to pin down naming, disposal and popup rules, and each test builds its own
''' form.
''' </summary>
Public Class SkuyTests
	''' <summary>
	''' Each call writes into a fresh GUID-named temp folder, so repeated names such as a.html never
	''' collide, and returns the file URI for Browser.Load.
	''' </summary>
	Private Shared Function Berkas(nama As String, isi As String) As String
		Dim folder = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
		Directory.CreateDirectory(folder)
		File.WriteAllText(Path.Combine(folder, nama), isi)
		Return New Uri(Path.Combine(folder, nama)).AbsoluteUri
	End Function

	<Fact>
	Public Sub DownloadsLandInTLDownloadByteForByte()
		Dim f As New Skuy
		f.TLDownload.Text = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())).FullName
		' Neither .bin nor .txt matches the stub's .html? test, so both loads are saved as
		' downloads rather than listed as pages.
		f.Browser.Load(Berkas("satu.bin", "pertama"))
		f.Browser.Load(Berkas("dua.txt", "kedua!"))
		Assert.Equal("pertama", File.ReadAllText(Path.Combine(f.TLDownload.Text, "satu.bin")))
		Assert.Equal("kedua!", File.ReadAllText(Path.Combine(f.TLDownload.Text, "dua.txt")))
		' File.WriteAllText stores "kedua!" as six UTF-8 bytes without a byte order mark, so the
		' finish report ends in " (6 bytes)".
		Assert.Equal(Path.Combine(f.TLDownload.Text, "dua.txt") & " (6 bytes)", f.Status.Text)
	End Sub

	<Fact>
	Public Sub EmptyTLDownloadSavesToApplicationData()
		Dim nama = Guid.NewGuid().ToString() & ".bin"
		Dim f As New Skuy
		f.Browser.Load(Berkas(nama, "isi"))
		Dim tujuan = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), nama)
		Assert.Equal("isi", File.ReadAllText(tujuan))
		File.Delete(tujuan)
	End Sub

	<Theory>
	<InlineData("a/b.txt", "a_b.txt")>
	<InlineData("..", "__")>
	Public Sub SuggestedNameCannotLeaveTheFolder(saran As String, hasil As String)
		Dim f As New Skuy
		f.TLDownload.Text = Path.GetTempPath()
		Dim callback As New WinForms.ChromiumWebBrowser.BeforeDownloadCallback
		f.Unduhan.OnBeforeDownload(Nothing, Nothing, New DownloadItem With {.SuggestedFileName = saran}, callback)
		Assert.Equal(Path.Combine(Path.GetTempPath(), hasil), callback.Path)
		Assert.True(callback.IsDisposed)
	End Sub

	<Fact>
	Public Sub DisposedCallbackIsNotContinuedButStillReported()
		Dim f As New Skuy
		Dim callback As New WinForms.ChromiumWebBrowser.BeforeDownloadCallback
		callback.Dispose()
		f.Unduhan.OnBeforeDownload(Nothing, Nothing, New DownloadItem With {.SuggestedFileName = "a"}, callback)
		Assert.Null(callback.Path)
		Assert.Equal(f.Unduhan.FullFileName, f.Status.Text)
	End Sub

	<Fact>
	Public Sub FinishNamesTheDownloadThatFinished()
		Dim f As New Skuy
		Dim satu As New DownloadItem With {.FullPath = "satu.bin", .ReceivedBytes = 7, .IsComplete = True}
		f.Unduhan.OnBeforeDownload(Nothing, Nothing, New DownloadItem With {.SuggestedFileName = "dua.bin"}, New WinForms.ChromiumWebBrowser.BeforeDownloadCallback)
		' satu finishes after dua was started, so the report must use satu's FullPath and
		' ReceivedBytes, not the last suggested name.
		f.Unduhan.OnDownloadUpdated(Nothing, Nothing, satu, Nothing)
		Assert.Equal("satu.bin (7 bytes)", f.Status.Text)
	End Sub

	<Fact>
	Public Sub PopupLoadsInTheSameBrowser()
		Dim f As New Skuy
		Dim tujuan = Berkas("b.html", "<a href='c.html'>Terus</a>")
		f.Browser.Load(Berkas("a.html", "<a href=""" & tujuan & """ target=""_blank"">Pop</a>"))
		Dim link = CType(f.Browser.Controls(0), LinkLabel)
		' Invoking LinkLabel's protected OnLinkClicked by reflection reaches the stub's Klik as a
		' real click would, and target _blank makes the link a popup.
		GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
		Assert.Equal(tujuan, f.Browser.Address)
		Assert.Equal(tujuan, f.Alamat.Text)
		Assert.Equal("Terus", f.Browser.Controls(0).Text)
	End Sub

	<Fact>
	Public Sub BlankPopupUrlIsLeftToTheBrowser()
		Dim f As New Skuy
		Dim halaman = Berkas("a.html", "")
		f.Browser.Load(halaman)
		' A url of one space must give False, which in Klik would mean opening a separate window;
		' f.Browser must keep its address.
		Assert.False(CType(f.Popup, ILifeSpanHandler).OnBeforePopup(f.Browser, f.Browser, f.Browser, " ", "_blank", WindowOpenDisposition.NewForegroundTab, True, Nothing, Nothing, Nothing, False, Nothing))
		Assert.Equal(halaman, f.Browser.Address)
	End Sub
End Class
