Imports CefSharp

Public Class DownloadHandler : Implements CefSharp.IDownloadHandler
	Public Delegate Sub DownloadComplete(FullFileName As String, Length As Long)
	Public Delegate Sub DownloadMauMulai(browser As IBrowser, Lokasi As String)
	Public Delegate Sub DownloadProgress(Item As CefSharp.DownloadItem)
	Public Event DownloadFinish As DownloadComplete
	Public Event _DownloadProgress As DownloadProgress
	Public Event DownloadMulai As DownloadMauMulai
	Public FullFileName As String
	Dim _Form As Skuy
	Public Sub New(F As Skuy)
		_Form = F
	End Sub
	Public Sub OnBeforeDownload(chromiumWebBrowser As IWebBrowser, browser As IBrowser, downloadItem As DownloadItem, callback As IBeforeDownloadCallback) Implements IDownloadHandler.OnBeforeDownload
		Dim NamaBerkas As String = NamaBerkasSaja(downloadItem.SuggestedFileName)
		' An empty TLDownload box falls back to the user's application-data folder, so the save
		' path always has a folder part.
		If String.IsNullOrEmpty(_Form.TLDownload.Text) Then
			FullFileName = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), NamaBerkas)
		Else
			FullFileName = IO.Path.Combine(_Form.TLDownload.Text, NamaBerkas)
		End If
		' Passing False to Continue saves straight to FullFileName with no save dialog, and Using
		' disposes the callback once it has been answered.
		If Not callback.IsDisposed Then
			Using callback
				callback.Continue(FullFileName, False)
			End Using
		End If
		' Raised even when the callback was already disposed and Continue was skipped.
		RaiseEvent DownloadMulai(browser, FullFileName)
	End Sub
	Public Sub OnDownloadUpdated(chromiumWebBrowser As IWebBrowser, browser As IBrowser, downloadItem As DownloadItem, callback As IDownloadItemCallback) Implements IDownloadHandler.OnDownloadUpdated
		' Updates that report zero received bytes raise no progress event.
		If downloadItem.ReceivedBytes > 0 Then
			RaiseEvent _DownloadProgress(downloadItem)
		End If
		If downloadItem.IsComplete Then
			' Reports this download's own path, with the bytes received as the length.
			RaiseEvent DownloadFinish(downloadItem.FullPath, downloadItem.ReceivedBytes)
		End If

	End Sub
	Private Shared Function NamaBerkasSaja(Nama As String) As String
		Dim Hasil As String = If(Nama, String.Empty)
		For Each c As Char In IO.Path.GetInvalidFileNameChars()
			Hasil = Hasil.Replace(c, "_"c)
		Next
		' A name made only of dots and spaces, such as "..", becomes "__", so it cannot point at
		' the parent folder when combined; a null name stays empty.
		If Hasil.Trim("."c, " "c).Length = 0 Then
			Hasil = Hasil.Replace("."c, "_"c)
		End If
		Return Hasil
	End Function
End Class
