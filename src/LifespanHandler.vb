Imports CefSharp

Public Class LifespanHandler : Implements CefSharp.ILifeSpanHandler
	Public Event popup_request As Action(Of String, IWebBrowser)
	''' <summary>
	''' Returning True cancels the pop-up window and loads its URL in the current browser's main
	''' frame instead.
	''' </summary>
	Private Function OnBeforePopup(browserControl As IWebBrowser, browser As IBrowser, frame As IFrame,
	                              targetUrl As String, targetFrameName As String,
	                              targetDisposition As WindowOpenDisposition, userGesture As Boolean,
	                              popupFeatures As IPopupFeatures, windowInfo As IWindowInfo,
	                              browserSettings As IBrowserSettings, ByRef noJavascriptAccess As Boolean,
	                              ByRef newBrowser As IWebBrowser) As Boolean Implements ILifeSpanHandler.OnBeforePopup
		' Raised before newBrowser is cleared, so handlers get whatever newBrowser held on entry.
		RaiseEvent popup_request(targetUrl, newBrowser)
		If (Not String.IsNullOrWhiteSpace(targetUrl)) Then
			browser.MainFrame.LoadUrl(targetUrl)
			newBrowser = Nothing
			Return True
		End If
		' A blank or whitespace target URL returns False, so CefSharp opens the pop-up in the
		' usual way.
		Return False
	End Function

	Private Function DoClose(browserControl As IWebBrowser, browser As IBrowser) As Boolean Implements ILifeSpanHandler.DoClose
		' False lets the browser close in the default way.
		Return False
	End Function

	Private Sub OnBeforeClose(browserControl As IWebBrowser, browser As IBrowser) Implements ILifeSpanHandler.OnBeforeClose

	End Sub

	Private Sub OnAfterCreated(browserControl As IWebBrowser, browser As IBrowser) Implements ILifeSpanHandler.OnAfterCreated

	End Sub
End Class
