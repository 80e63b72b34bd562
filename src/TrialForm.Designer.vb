<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TrialForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TrialForm))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.BtnContinue = New System.Windows.Forms.Button()
        Me.BtnLicense = New System.Windows.Forms.Button()
        Me.BtnExit = New System.Windows.Forms.Button()
        Me.LblMessage = New System.Windows.Forms.Label()
        Me.LnkProduct = New System.Windows.Forms.LinkLabel()
        Me.LnkPurchase = New System.Windows.Forms.LinkLabel()
        Me.LnkEmail = New System.Windows.Forms.LinkLabel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.BtnContinue, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.BtnLicense, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.BtnExit, 2, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'BtnContinue
        '
        resources.ApplyResources(Me.BtnContinue, "BtnContinue")
        Me.BtnContinue.Name = "BtnContinue"
        '
        'BtnLicense
        '
        resources.ApplyResources(Me.BtnLicense, "BtnLicense")
        Me.BtnLicense.Name = "BtnLicense"
        '
        'BtnExit
        '
        resources.ApplyResources(Me.BtnExit, "BtnExit")
        Me.BtnExit.Name = "BtnExit"
        '
        'LblMessage
        '
        resources.ApplyResources(Me.LblMessage, "LblMessage")
        Me.LblMessage.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.LblMessage.Name = "LblMessage"
        '
        'LnkProduct
        '
        resources.ApplyResources(Me.LnkProduct, "LnkProduct")
        Me.LnkProduct.LinkColor = System.Drawing.Color.WhiteSmoke
        Me.LnkProduct.Name = "LnkProduct"
        '
        'LnkPurchase
        '
        resources.ApplyResources(Me.LnkPurchase, "LnkPurchase")
        Me.LnkPurchase.LinkColor = System.Drawing.Color.WhiteSmoke
        Me.LnkPurchase.Name = "LnkPurchase"
        '
        'LnkEmail
        '
        resources.ApplyResources(Me.LnkEmail, "LnkEmail")
        Me.LnkEmail.LinkColor = System.Drawing.Color.WhiteSmoke
        Me.LnkEmail.Name = "LnkEmail"
        '
        'TrialForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.SteelBlue
        Me.Controls.Add(Me.LnkEmail)
        Me.Controls.Add(Me.LnkPurchase)
        Me.Controls.Add(Me.LnkProduct)
        Me.Controls.Add(Me.LblMessage)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TrialForm"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents BtnContinue As System.Windows.Forms.Button
    Friend WithEvents BtnLicense As System.Windows.Forms.Button
    Friend WithEvents BtnExit As System.Windows.Forms.Button
    Friend WithEvents LblMessage As System.Windows.Forms.Label
    Friend WithEvents LnkProduct As System.Windows.Forms.LinkLabel
    Friend WithEvents LnkPurchase As System.Windows.Forms.LinkLabel
    Friend WithEvents LnkEmail As System.Windows.Forms.LinkLabel

End Class
