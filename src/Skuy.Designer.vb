<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Skuy
	Inherits System.Windows.Forms.Form

	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	Private components As System.ComponentModel.IContainer

	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.Alamat = New System.Windows.Forms.TextBox()
		Me.TLDownload = New System.Windows.Forms.TextBox()
		Me.Status = New System.Windows.Forms.Label()
		Me.Gambar = New System.Windows.Forms.PictureBox()
		Me.Browser = New CefSharp.WinForms.ChromiumWebBrowser()
		CType(Me.Gambar, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Alamat
		'
		Me.Alamat.Dock = System.Windows.Forms.DockStyle.Top
		Me.Alamat.Name = "Alamat"
		'
		'TLDownload
		'
		Me.TLDownload.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.TLDownload.Name = "TLDownload"
		'
		'Status
		'
		Me.Status.Controls.Add(Me.Gambar)
		Me.Status.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.Status.Name = "Status"
		Me.Status.Padding = New System.Windows.Forms.Padding(22, 0, 0, 0)
		Me.Status.Size = New System.Drawing.Size(640, 22)
		Me.Status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Gambar
		'
		Me.Gambar.Dock = System.Windows.Forms.DockStyle.Left
		Me.Gambar.Name = "Gambar"
		Me.Gambar.Size = New System.Drawing.Size(20, 20)
		Me.Gambar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
		'
		'Browser
		'
		Me.Browser.BackColor = System.Drawing.Color.White
		Me.Browser.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Browser.Name = "Browser"
		'
		'Skuy
		'
		Me.ClientSize = New System.Drawing.Size(640, 480)
		Me.Controls.Add(Me.Browser)
		Me.Controls.Add(Me.Status)
		Me.Controls.Add(Me.TLDownload)
		Me.Controls.Add(Me.Alamat)
		Me.Name = "Skuy"
		Me.Text = "MellaNo"
		CType(Me.Gambar, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub

	Friend WithEvents Alamat As System.Windows.Forms.TextBox
	Friend WithEvents TLDownload As System.Windows.Forms.TextBox
	Friend WithEvents Status As System.Windows.Forms.Label
	Friend WithEvents Gambar As System.Windows.Forms.PictureBox
	Friend WithEvents Browser As CefSharp.WinForms.ChromiumWebBrowser
End Class
