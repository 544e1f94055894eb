' Stand-in for CefSharp.WinForms' ChromiumWebBrowser: it fetches an address with WebRequest, lists
' a page's links as LinkLabels and hands any other response to DownloadHandler as a download.
Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions

Namespace CefSharp.WinForms
	Public Class ChromiumWebBrowser : Inherits FlowLayoutPanel : Implements IWebBrowser, IBrowser, IFrame
		Public Property DownloadHandler As IDownloadHandler
		Public Property LifeSpanHandler As ILifeSpanHandler
		Public ReadOnly Property Address As String

		Public Sub New()
			FlowDirection = FlowDirection.TopDown
			WrapContents = False
			AutoScroll = True
		End Sub

		Public ReadOnly Property MainFrame As IFrame Implements IBrowser.MainFrame
			Get
				Return Me
			End Get
		End Property

		''' <summary>
		''' This runs synchronously: it reads the whole response and writes any download before
		''' returning, while CefSharp's load returns at once and navigates in the background.
		''' </summary>
		Public Sub Load(url As String) Implements IFrame.LoadUrl
			Try
				Using jawab = WebRequest.Create(url).GetResponse()
					Dim nama = Uri.UnescapeDataString(Path.GetFileName(jawab.ResponseUri.AbsolutePath))
					If jawab.ContentType Like "text/html*" OrElse Regex.IsMatch(nama, "\.html?$", RegexOptions.IgnoreCase) Then
						Dim html = New StreamReader(jawab.GetResponseStream()).ReadToEnd()
						Tampil(url, (From m As Match In Regex.Matches(html, "<a\s([^>]*)>(.*?)</a>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
						             Select Tautan(m, jawab.ResponseUri)).ToArray())
					Else
						Unduh(jawab, If(nama = "", "download", nama))
					End If
				End Using
			Catch ex As Exception
				Tampil(url, New Label With {.Text = ex.Message, .AutoSize = True})
			End Try
		End Sub

		Private Sub Tampil(url As String, ParamArray isi As Control())
			_Address = url
			Controls.Clear()
			Controls.AddRange(isi)
		End Sub

		Private Function Tautan(m As Match, dasar As Uri) As Control
			Dim href = New Uri(dasar, WebUtility.HtmlDecode(Atribut(m, "href"))).AbsoluteUri
			Dim teks = WebUtility.HtmlDecode(Regex.Replace(m.Groups(2).Value, "<[^>]*>", "")).Trim()
			Dim link As New LinkLabel With {.Text = If(teks = "", href, teks), .Tag = Atribut(m, "target"), .AutoSize = True}
			link.Links(0).LinkData = href
			AddHandler link.LinkClicked, AddressOf Klik
			Return link
		End Function

		Private Shared Function Atribut(m As Match, nama As String) As String
			Return Regex.Match(m.Groups(1).Value, "\b" & nama & "\s*=\s*[""']?([^""'\s>]*)", RegexOptions.IgnoreCase).Groups(1).Value
		End Function

		' A link with target="_blank" is a pop-up: LifeSpanHandler may take it, else it opens in a window of its own.
		Private Sub Klik(sender As Object, e As LinkLabelLinkClickedEventArgs)
			Dim url As String = e.Link.LinkData
			If sender.Tag <> "_blank" Then
				Load(url)
			ElseIf LifeSpanHandler Is Nothing OrElse Not LifeSpanHandler.OnBeforePopup(Me, Me, Me, url, "_blank", WindowOpenDisposition.NewForegroundTab, True, Nothing, Nothing, Nothing, False, Nothing) Then
				Dim baru As New ChromiumWebBrowser With {.Dock = DockStyle.Fill}
				Dim jendela As New Form With {.Text = url}
				jendela.Controls.Add(baru)
				jendela.Show()
				baru.Load(url)
			End If
		End Sub

		Private Sub Unduh(jawab As WebResponse, nama As String)
			Dim item As New DownloadItem With {.SuggestedFileName = nama, .PercentComplete = -1}
			Dim callback As New BeforeDownloadCallback
			DownloadHandler?.OnBeforeDownload(Me, Me, item, callback)
			If callback.Path Is Nothing Then Return
			item.FullPath = callback.Path
			Dim buffer(8191) As Byte
			Using masuk = jawab.GetResponseStream(), keluar = File.Create(callback.Path)
				Dim n = masuk.Read(buffer, 0, buffer.Length)
				Do While n > 0
					keluar.Write(buffer, 0, n)
					item.ReceivedBytes += n
					If jawab.ContentLength > 0 Then item.PercentComplete = CInt(item.ReceivedBytes * 100 \ jawab.ContentLength)
					' No callback is passed, so a handler here cannot cancel or pause the
					' download, unlike in CefSharp.
					DownloadHandler.OnDownloadUpdated(Me, Me, item, Nothing)
					n = masuk.Read(buffer, 0, buffer.Length)
				Loop
			End Using
			item.IsComplete = True
			DownloadHandler.OnDownloadUpdated(Me, Me, item, Nothing)
		End Sub

		Public Class BeforeDownloadCallback : Implements IBeforeDownloadCallback
			Public Path As String
			Public ReadOnly Property IsDisposed As Boolean Implements IBeforeDownloadCallback.IsDisposed

			Public Sub [Continue](downloadPath As String, showDialog As Boolean) Implements IBeforeDownloadCallback.Continue
				Path = downloadPath
			End Sub

			Public Sub Dispose() Implements IDisposable.Dispose
				_IsDisposed = True
			End Sub
		End Class
	End Class
End Namespace
