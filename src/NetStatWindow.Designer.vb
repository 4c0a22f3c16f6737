<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NetStatWindow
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
        Me.listConnections = New System.Windows.Forms.ListView()
        Me.colProtocol = New System.Windows.Forms.ColumnHeader()
        Me.colLocalAddress = New System.Windows.Forms.ColumnHeader()
        Me.colLocalPort = New System.Windows.Forms.ColumnHeader()
        Me.colRemoteAddress = New System.Windows.Forms.ColumnHeader()
        Me.colRemotePort = New System.Windows.Forms.ColumnHeader()
        Me.colState = New System.Windows.Forms.ColumnHeader()
        Me.colPID = New System.Windows.Forms.ColumnHeader()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'listConnections
        '
        Me.listConnections.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.listConnections.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colProtocol, Me.colLocalAddress, Me.colLocalPort, Me.colRemoteAddress, Me.colRemotePort, Me.colState, Me.colPID})
        Me.listConnections.FullRowSelect = True
        Me.listConnections.Location = New System.Drawing.Point(12, 12)
        Me.listConnections.Name = "listConnections"
        Me.listConnections.Size = New System.Drawing.Size(600, 318)
        Me.listConnections.TabIndex = 0
        Me.listConnections.View = System.Windows.Forms.View.Details
        '
        'colProtocol
        '
        Me.colProtocol.Text = "Protocol"
        Me.colProtocol.Width = 55
        '
        'colLocalAddress
        '
        Me.colLocalAddress.Text = "Local Address"
        Me.colLocalAddress.Width = 110
        '
        'colLocalPort
        '
        Me.colLocalPort.Text = "Local Port"
        Me.colLocalPort.Width = 70
        '
        'colRemoteAddress
        '
        Me.colRemoteAddress.Text = "Remote Address"
        Me.colRemoteAddress.Width = 110
        '
        'colRemotePort
        '
        Me.colRemotePort.Text = "Remote Port"
        Me.colRemotePort.Width = 75
        '
        'colState
        '
        Me.colState.Text = "State"
        Me.colState.Width = 90
        '
        'colPID
        '
        Me.colPID.Text = "PID"
        Me.colPID.Width = 60
        '
        'btnRefresh
        '
        Me.btnRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRefresh.Location = New System.Drawing.Point(12, 336)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(75, 23)
        Me.btnRefresh.TabIndex = 1
        Me.btnRefresh.Text = "&Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'NetStatWindow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(624, 367)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.listConnections)
        Me.Name = "NetStatWindow"
        Me.Text = "NetStat"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents listConnections As ListView
    Friend WithEvents colProtocol As ColumnHeader
    Friend WithEvents colLocalAddress As ColumnHeader
    Friend WithEvents colLocalPort As ColumnHeader
    Friend WithEvents colRemoteAddress As ColumnHeader
    Friend WithEvents colRemotePort As ColumnHeader
    Friend WithEvents colState As ColumnHeader
    Friend WithEvents colPID As ColumnHeader
    Friend WithEvents btnRefresh As Button
End Class
