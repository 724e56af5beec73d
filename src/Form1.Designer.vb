<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.ComboBox_url = New System.Windows.Forms.ComboBox
        Me.转到 = New System.Windows.Forms.Button
        Me.后退 = New System.Windows.Forms.Button
        Me.前进 = New System.Windows.Forms.Button
        Me.刷新 = New System.Windows.Forms.Button
        Me.停止 = New System.Windows.Forms.Button
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser
        Me.label_state = New System.Windows.Forms.Label
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.WebBrowser1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.label_state, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 19.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(678, 453)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 6
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 48.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 48.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 48.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 48.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 48.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.ComboBox_url, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.转到, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.后退, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.前进, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.刷新, 5, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.停止, 4, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(672, 26)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'ComboBox_url
        '
        Me.ComboBox_url.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBox_url.FormattingEnabled = True
        Me.ComboBox_url.Location = New System.Drawing.Point(99, 3)
        Me.ComboBox_url.Name = "ComboBox_url"
        Me.ComboBox_url.Size = New System.Drawing.Size(426, 20)
        Me.ComboBox_url.TabIndex = 0
        '
        '转到
        '
        Me.转到.Location = New System.Drawing.Point(531, 3)
        Me.转到.Name = "转到"
        Me.转到.Size = New System.Drawing.Size(42, 20)
        Me.转到.TabIndex = 1
        Me.转到.Text = "转到"
        Me.转到.UseVisualStyleBackColor = True
        '
        '后退
        '
        Me.后退.Location = New System.Drawing.Point(3, 3)
        Me.后退.Name = "后退"
        Me.后退.Size = New System.Drawing.Size(42, 20)
        Me.后退.TabIndex = 2
        Me.后退.Text = "后退"
        Me.后退.UseVisualStyleBackColor = True
        '
        '前进
        '
        Me.前进.Location = New System.Drawing.Point(51, 3)
        Me.前进.Name = "前进"
        Me.前进.Size = New System.Drawing.Size(42, 20)
        Me.前进.TabIndex = 3
        Me.前进.Text = "前进"
        Me.前进.UseVisualStyleBackColor = True
        '
        '刷新
        '
        Me.刷新.Location = New System.Drawing.Point(627, 3)
        Me.刷新.Name = "刷新"
        Me.刷新.Size = New System.Drawing.Size(42, 20)
        Me.刷新.TabIndex = 5
        Me.刷新.Text = "刷新"
        Me.刷新.UseVisualStyleBackColor = True
        '
        '停止
        '
        Me.停止.Location = New System.Drawing.Point(579, 3)
        Me.停止.Name = "停止"
        Me.停止.Size = New System.Drawing.Size(42, 20)
        Me.停止.TabIndex = 4
        Me.停止.Text = "停止"
        Me.停止.UseVisualStyleBackColor = True
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser1.Location = New System.Drawing.Point(3, 35)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(672, 396)
        Me.WebBrowser1.TabIndex = 2
        '
        'label_state
        '
        Me.label_state.AutoSize = True
        Me.label_state.Dock = System.Windows.Forms.DockStyle.Fill
        Me.label_state.Location = New System.Drawing.Point(3, 434)
        Me.label_state.Name = "label_state"
        Me.label_state.Size = New System.Drawing.Size(672, 19)
        Me.label_state.TabIndex = 3
        Me.label_state.Text = "完成"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(678, 453)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "Form1"
        Me.Text = "浏览器"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ComboBox_url As System.Windows.Forms.ComboBox
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents 转到 As System.Windows.Forms.Button
    Friend WithEvents 后退 As System.Windows.Forms.Button
    Friend WithEvents 前进 As System.Windows.Forms.Button
    Friend WithEvents 停止 As System.Windows.Forms.Button
    Friend WithEvents 刷新 As System.Windows.Forms.Button
    Friend WithEvents label_state As System.Windows.Forms.Label

End Class
