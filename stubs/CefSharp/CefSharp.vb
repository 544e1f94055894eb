' Stand-in for CefSharp's types, with only the members that MellaNo calls.
Namespace CefSharp
	Public Interface IWebBrowser
	End Interface

	Public Interface IBrowser
		ReadOnly Property MainFrame As IFrame
	End Interface

	Public Interface IFrame
		Sub LoadUrl(url As String)
	End Interface

	Public Interface IPopupFeatures
	End Interface

	Public Interface IWindowInfo
	End Interface

	Public Interface IBrowserSettings
	End Interface

	Public Interface IDownloadItemCallback
	End Interface

	Public Interface IBeforeDownloadCallback : Inherits IDisposable
		ReadOnly Property IsDisposed As Boolean
		Sub [Continue](downloadPath As String, showDialog As Boolean)
	End Interface

	Public Enum WindowOpenDisposition
		''' <summary>
		''' This stub lists only NewForegroundTab, while CefSharp's enum has several more
		''' dispositions.
		''' </summary>
		NewForegroundTab
	End Enum

	Public Interface ILifeSpanHandler
		Function OnBeforePopup(chromiumWebBrowser As IWebBrowser, browser As IBrowser, frame As IFrame, targetUrl As String, targetFrameName As String, targetDisposition As WindowOpenDisposition, userGesture As Boolean, popupFeatures As IPopupFeatures, windowInfo As IWindowInfo, browserSettings As IBrowserSettings, ByRef noJavascriptAccess As Boolean, ByRef newBrowser As IWebBrowser) As Boolean
		Function DoClose(chromiumWebBrowser As IWebBrowser, browser As IBrowser) As Boolean
		Sub OnAfterCreated(chromiumWebBrowser As IWebBrowser, browser As IBrowser)
		Sub OnBeforeClose(chromiumWebBrowser As IWebBrowser, browser As IBrowser)
	End Interface

	Public Interface IDownloadHandler
		Sub OnBeforeDownload(chromiumWebBrowser As IWebBrowser, browser As IBrowser, downloadItem As DownloadItem, callback As IBeforeDownloadCallback)
		Sub OnDownloadUpdated(chromiumWebBrowser As IWebBrowser, browser As IBrowser, downloadItem As DownloadItem, callback As IDownloadItemCallback)
	End Interface

	''' <summary>
	''' Only five settable properties are kept here, while CefSharp's DownloadItem also carries
	''' others, such as TotalBytes and Url.
	''' </summary>
	Public Class DownloadItem
		Public Property SuggestedFileName As String
		Public Property FullPath As String
		Public Property ReceivedBytes As Long
		Public Property PercentComplete As Integer
		Public Property IsComplete As Boolean
	End Class
End Namespace
