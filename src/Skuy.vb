''' <summary>
''' Connects the form to the browser. Enter in the address box loads its text. Download events from
''' Unduhan drive the Status text and the Gambar picture through start, progress and finish. A popup
''' request handled here only copies its url into the address box.
''' </summary>
Public Class Skuy
	Friend WithEvents Unduhan As New DownloadHandler(Me)
	Friend WithEvents Popup As New LifespanHandler

	Public Sub New()
		InitializeComponent()
		Browser.DownloadHandler = Unduhan
		Browser.LifeSpanHandler = Popup
	End Sub

	Private Sub Alamat_KeyDown(sender As Object, e As KeyEventArgs) Handles Alamat.KeyDown
		If e.KeyCode = Keys.Enter Then Browser.Load(Alamat.Text)
	End Sub

	Private Sub Unduhan_DownloadMulai(browser As CefSharp.IBrowser, Lokasi As String) Handles Unduhan.DownloadMulai
		Status.Text = Lokasi
		Gambar.Image = My.Resources.ezgif_4_e1d46532b00d
	End Sub

	Private Sub Unduhan__DownloadProgress(Item As CefSharp.DownloadItem) Handles Unduhan._DownloadProgress
		' A negative percent means the total length is unknown, so the count of bytes received so
		' far is shown instead.
		Status.Text = If(Item.PercentComplete < 0, Item.ReceivedBytes & " bytes", Item.PercentComplete & "%")
	End Sub

	Private Sub Unduhan_DownloadFinish(FullFileName As String, Length As Long) Handles Unduhan.DownloadFinish
		Status.Text = FullFileName & " (" & Length & " bytes)"
		Gambar.Image = My.Resources.Checked
	End Sub

	Private Sub Popup_popup_request(url As String, newBrowser As CefSharp.IWebBrowser) Handles Popup.popup_request
		Alamat.Text = url
	End Sub
End Class
