<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ColorPickerTrackbar
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.panHue = New QuickAccessBar.DBPanel()
        Me.panVal = New QuickAccessBar.DBPanel()
        Me.panSat = New QuickAccessBar.DBPanel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.panHue, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.panVal, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.panSat, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.Padding = New System.Windows.Forms.Padding(2)
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 34.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(541, 212)
        Me.TableLayoutPanel1.TabIndex = 3
        '
        'panHue
        '
        Me.panHue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panHue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panHue.Location = New System.Drawing.Point(5, 5)
        Me.panHue.Name = "panHue"
        Me.panHue.Size = New System.Drawing.Size(531, 62)
        Me.panHue.TabIndex = 0
        '
        'panVal
        '
        Me.panVal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panVal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panVal.Location = New System.Drawing.Point(5, 141)
        Me.panVal.Name = "panVal"
        Me.panVal.Size = New System.Drawing.Size(531, 66)
        Me.panVal.TabIndex = 2
        '
        'panSat
        '
        Me.panSat.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panSat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panSat.Location = New System.Drawing.Point(5, 73)
        Me.panSat.Name = "panSat"
        Me.panSat.Size = New System.Drawing.Size(531, 62)
        Me.panSat.TabIndex = 1
        '
        'ColorPickerTrackbar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "ColorPickerTrackbar"
        Me.Size = New System.Drawing.Size(541, 212)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panHue As QuickAccessBar.DBPanel
    Friend WithEvents panSat As QuickAccessBar.DBPanel
    Friend WithEvents panVal As QuickAccessBar.DBPanel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel

End Class
