<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form6
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False the call comes from the finalizer, so other managed objects
            ' must not be touched. components is set only in InitializeComponent, so it can be
            ' Nothing if construction stopped early.
            If disposing AndAlso components IsNot Nothing Then
                ' Timer1 was created with this container, so this also disposes the timer and
                ' stops its ticks.
                components.Dispose()
            End If
        Finally
            ' This runs in Finally so the base form still releases its handle and child controls
            ' even if disposing the container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TabControl2 = New System.Windows.Forms.TabControl
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Button10 = New System.Windows.Forms.Button
        Me.Button9 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.TabControl2.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Location = New System.Drawing.Point(32, 29)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(8, 8, 8, 8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(2144, 1106)
        Me.Panel1.TabIndex = 1
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage4)
        Me.TabControl2.Controls.Add(Me.TabPage5)
        Me.TabControl2.Location = New System.Drawing.Point(16, 1436)
        Me.TabControl2.Margin = New System.Windows.Forms.Padding(8, 8, 8, 8)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(1620, 1161)
        Me.TabControl2.TabIndex = 4
        Me.TabControl2.Visible = False
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.Silver
        Me.TabPage4.Controls.Add(Me.Panel5)
        Me.TabPage4.Location = New System.Drawing.Point(10, 48)
        Me.TabPage4.Margin = New System.Windows.Forms.Padding(8, 8, 8, 8)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(8, 8, 8, 8)
        Me.TabPage4.Size = New System.Drawing.Size(1600, 1103)
        Me.TabPage4.TabIndex = 0
        Me.TabPage4.Text = "Caratteristiche dell'azione di sollevamento"
        '
        'Panel5
        '
        Me.Panel5.AutoScroll = True
        Me.Panel5.Location = New System.Drawing.Point(16, 14)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(8, 8, 8, 8)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1556, 1071)
        Me.Panel5.TabIndex = 2
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.Color.Silver
        Me.TabPage5.Controls.Add(Me.Panel6)
        Me.TabPage5.Location = New System.Drawing.Point(10, 48)
        Me.TabPage5.Margin = New System.Windows.Forms.Padding(8, 8, 8, 8)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(8, 8, 8, 8)
        Me.TabPage5.Size = New System.Drawing.Size(1600, 1103)
        Me.TabPage5.TabIndex = 1
        Me.TabPage5.Text = "Caratteristiche del carico"
        '
        'Panel6
        '
        Me.Panel6.AutoScroll = True
        Me.Panel6.Location = New System.Drawing.Point(16, 14)
        Me.Panel6.Margin = New System.Windows.Forms.Padding(8, 8, 8, 8)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1556, 1071)
        Me.Panel6.TabIndex = 2
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(1718, 1436)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(8, 8, 8, 8)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1972, 1157)
        Me.TabControl1.TabIndex = 5
        Me.TabControl1.Visible = False
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.Silver
        Me.TabPage1.Controls.Add(Me.Panel2)
        Me.TabPage1.Location = New System.Drawing.Point(10, 48)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(8, 8, 8, 8)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(8, 8, 8, 8)
        Me.TabPage1.Size = New System.Drawing.Size(1952, 1099)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Attività ripetute con il lato destro"
        '
        'Panel2
        '
        Me.Panel2.AutoScroll = True
        Me.Panel2.BackColor = System.Drawing.Color.Silver
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Location = New System.Drawing.Point(12, 8)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(8, 8, 8, 8)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1920, 1072)
        Me.Panel2.TabIndex = 2
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.Silver
        Me.TabPage2.Controls.Add(Me.Panel3)
        Me.TabPage2.Location = New System.Drawing.Point(10, 48)
        Me.TabPage2.Margin = New System.Windows.Forms.Padding(8, 8, 8, 8)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(8, 8, 8, 8)
        Me.TabPage2.Size = New System.Drawing.Size(1952, 1099)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Attività ripetute con il lato sinistro"
        '
        'Panel3
        '
        Me.Panel3.AutoScroll = True
        Me.Panel3.BackColor = System.Drawing.Color.Silver
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel3.Location = New System.Drawing.Point(8, 8)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(8, 8, 8, 8)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1920, 1066)
        Me.Panel3.TabIndex = 3
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.Silver
        Me.TabPage3.Controls.Add(Me.Panel4)
        Me.TabPage3.Location = New System.Drawing.Point(10, 48)
        Me.TabPage3.Margin = New System.Windows.Forms.Padding(8, 8, 8, 8)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(1952, 1099)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Fattori di rischio complementari"
        '
        'Panel4
        '
        Me.Panel4.AutoScroll = True
        Me.Panel4.BackColor = System.Drawing.Color.Silver
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel4.Location = New System.Drawing.Point(8, 8)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(8, 8, 8, 8)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1920, 1066)
        Me.Panel4.TabIndex = 2
        '
        'TreeView1
        '
        Me.TreeView1.HideSelection = False
        Me.TreeView1.Location = New System.Drawing.Point(2288, 267)
        Me.TreeView1.Margin = New System.Windows.Forms.Padding(8, 8, 8, 8)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(416, 1066)
        Me.TreeView1.TabIndex = 8
        Me.TreeView1.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(44, 1211)
        Me.Label1.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(373, 32)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Indicatori di rischio relativi a:"
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.LemonChiffon
        Me.Button2.Location = New System.Drawing.Point(1920, 35)
        Me.Button2.Margin = New System.Windows.Forms.Padding(8, 8, 8, 8)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(232, 76)
        Me.Button2.TabIndex = 7
        Me.Button2.Text = "Salva e chiudi"
        Me.Button2.UseVisualStyleBackColor = False
        Me.Button2.Visible = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.LemonChiffon
        Me.Button1.Location = New System.Drawing.Point(1920, 35)
        Me.Button1.Margin = New System.Windows.Forms.Padding(8, 8, 8, 8)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(232, 76)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "Avanti"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.Silver
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel7.Controls.Add(Me.Button10)
        Me.Panel7.Controls.Add(Me.Button9)
        Me.Panel7.Controls.Add(Me.Button8)
        Me.Panel7.Controls.Add(Me.Button7)
        Me.Panel7.Controls.Add(Me.Button6)
        Me.Panel7.Controls.Add(Me.Button5)
        Me.Panel7.Controls.Add(Me.Button1)
        Me.Panel7.Controls.Add(Me.Button4)
        Me.Panel7.Controls.Add(Me.Button2)
        Me.Panel7.Controls.Add(Me.Button3)
        Me.Panel7.Location = New System.Drawing.Point(12, 1246)
        Me.Panel7.Margin = New System.Windows.Forms.Padding(8, 8, 8, 8)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(2162, 136)
        Me.Panel7.TabIndex = 12
        '
        'Button10
        '
        Me.Button10.BackColor = System.Drawing.Color.LemonChiffon
        Me.Button10.Location = New System.Drawing.Point(1698, 35)
        Me.Button10.Margin = New System.Windows.Forms.Padding(8, 8, 8, 8)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(200, 76)
        Me.Button10.TabIndex = 15
        Me.Button10.Text = "Annulla"
        Me.Button10.UseVisualStyleBackColor = False
        '
        'Button9
        '
        Me.Button9.BackColor = System.Drawing.Color.LemonChiffon
        Me.Button9.Location = New System.Drawing.Point(1704, 35)
        Me.Button9.Margin = New System.Windows.Forms.Padding(8, 8, 8, 8)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(200, 76)
        Me.Button9.TabIndex = 14
        Me.Button9.Text = "Indietro"
        Me.Button9.UseVisualStyleBackColor = False
        '
        'Button8
        '
        Me.Button8.BackColor = System.Drawing.Color.LemonChiffon
        Me.Button8.Enabled = False
        Me.Button8.Location = New System.Drawing.Point(1114, 35)
        Me.Button8.Margin = New System.Windows.Forms.Padding(8, 8, 8, 8)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(242, 76)
        Me.Button8.TabIndex = 13
        Me.Button8.Text = "Organizzazione"
        Me.Button8.UseVisualStyleBackColor = False
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.LemonChiffon
        Me.Button7.Enabled = False
        Me.Button7.Location = New System.Drawing.Point(902, 35)
        Me.Button7.Margin = New System.Windows.Forms.Padding(8, 8, 8, 8)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(196, 76)
        Me.Button7.TabIndex = 12
        Me.Button7.Text = "Sostanze"
        Me.Button7.UseVisualStyleBackColor = False
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.LemonChiffon
        Me.Button6.Enabled = False
        Me.Button6.Location = New System.Drawing.Point(706, 35)
        Me.Button6.Margin = New System.Windows.Forms.Padding(8, 8, 8, 8)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(180, 76)
        Me.Button6.TabIndex = 11
        Me.Button6.Text = "Ambiente"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.LemonChiffon
        Me.Button5.Enabled = False
        Me.Button5.Location = New System.Drawing.Point(416, 35)
        Me.Button5.Margin = New System.Windows.Forms.Padding(8, 8, 8, 8)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(294, 76)
        Me.Button5.TabIndex = 10
        Me.Button5.Text = "Posture/sforzi"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.LemonChiffon
        Me.Button4.Enabled = False
        Me.Button4.Location = New System.Drawing.Point(216, 35)
        Me.Button4.Margin = New System.Windows.Forms.Padding(8, 8, 8, 8)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(196, 76)
        Me.Button4.TabIndex = 9
        Me.Button4.Text = "Attrezzi"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.LemonChiffon
        Me.Button3.Location = New System.Drawing.Point(16, 35)
        Me.Button3.Margin = New System.Windows.Forms.Padding(8, 8, 8, 8)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(196, 76)
        Me.Button3.TabIndex = 8
        Me.Button3.Text = "Operatori"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Form6
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(16.0!, 31.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(2238, 1438)
        Me.ControlBox = False
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TabControl2)
        Me.Controls.Add(Me.Panel1)
        Me.Margin = New System.Windows.Forms.Padding(8, 8, 8, 8)
        Me.Name = "Form6"
        Me.Text = "Form6"
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new control to a
    ''' field moves those handlers to it.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Both tab controls start hidden.
    ''' </summary>
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    ''' <summary>
    ''' TabPage4 and TabPage5 each hold one AutoScroll panel, Panel5 and Panel6, at the same spot
    ''' and size, so content added beyond 1556 by 1071 scrolls inside the page instead of growing
    ''' it.
    ''' </summary>
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    ''' <summary>
    ''' TabControl1 and TabControl2 both sit at y 1436, at the bottom edge of the 1438-high client
    ''' area, and TreeView1 starts at x 2288, past the 2238-wide client area. Making any of them
    ''' visible also needs their Location or the form size changed to bring them into view.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    ''' <summary>
    ''' Each of TabControl1's three pages holds one bordered AutoScroll panel, Panel2, Panel3 and
    ''' Panel4. TabPage3 is the only one of the five pages whose Padding is left unset.
    ''' </summary>
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Timer1 is created with the components container, so Dispose releases it. Enabled and
    ''' Interval are not set here, so it stays stopped with the default Interval until other code
    ''' starts it.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    ''' <summary>
    ''' HideSelection is False, so the selected node stays highlighted when the tree loses focus.
    ''' </summary>
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    ''' <summary>
    ''' AutoSize is True, so the Size given in InitializeComponent is replaced by one measured from
    ''' the text and font at layout.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' This shares Button1's position in Panel7 but starts hidden, so at start only "Avanti" shows
    ''' there.
    ''' </summary>
    Friend WithEvents Button2 As System.Windows.Forms.Button
    ''' <summary>
    ''' Button1 and Button2 have equal size and the same Location in Panel7. Switching which one
    ''' shows is done only through Visible.
    ''' </summary>
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Buttons 4 to 8 start disabled, so in that row only Button3 accepts clicks until other code
    ''' sets Enabled.
    ''' </summary>
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Button9 and Button10 have the same size and nearly the same Location. Button10 was added to
    ''' Panel7 first, so it is drawn above Button9 while both are visible.
    ''' </summary>
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button

    ''' <summary>
    ''' These Integers start at 0. The arrays stay Nothing until assigned or ReDim'd, so reading
    ''' them before that throws NullReferenceException.
    ''' </summary>
    Public posizione As Integer
    ''' <summary>
    ''' Like posizione, ppiena starts at 0 until assigned.
    ''' </summary>
    Public ppiena As Integer
    Public a() As TreeNode
    Public tb1() As TextBox
    Public cb1() As ComboBox
    Public lb1() As Label
    Public pb() As PictureBox
    Public textBox1() As TextBox
    Public cp1() As RadioButton
    Public cp2() As RadioButton
    Public sext() As String
    Public pp7() As FlowLayoutPanel
    Public pp1() As FlowLayoutPanel
    Public sarr() As Integer
    ''' <summary>
    ''' The u-prefixed arrays repeat the element types of tb1, cb1, lb1, pb, cp1, pp7 and pp1. They
    ''' have no counterparts for a, textBox1, cp2, sext or sarr.
    ''' </summary>
    Public utb1() As TextBox
    Public ucb1() As ComboBox
    Public ulb1() As Label
    Public upb() As PictureBox
    Public ucp1() As RadioButton
    Public upp7() As FlowLayoutPanel
    Public upp1() As FlowLayoutPanel
    ''' <summary>
    ''' The 24 tabella fields come in four groups of six, numbered 100-105, 110-115, 200-205 and
    ''' 210-215. Being typed Object, any value fits, and member calls on them are late-bound, which
    ''' needs Option Strict Off. Being Private, only Form6's own code reaches them.
    ''' </summary>
    Private tabella110 As Object
    Private tabella111 As Object
    Private tabella112 As Object
    Private tabella113 As Object
    Private tabella114 As Object
    Private tabella115 As Object
    Private tabella210 As Object
    Private tabella211 As Object
    Private tabella212 As Object
    Private tabella213 As Object
    Private tabella214 As Object
    Private tabella215 As Object
    Private tabella100 As Object
    Private tabella101 As Object
    Private tabella102 As Object
    Private tabella103 As Object
    Private tabella104 As Object
    Private tabella105 As Object
    Private tabella200 As Object
    Private tabella201 As Object
    Private tabella202 As Object
    Private tabella203 As Object
    Private tabella204 As Object
    Private tabella205 As Object
    'mano destra quando è maggiore di uno
    Public oa() As TreeNode
    ''' <summary>
    ''' The o and oo groups each repeat the eleven arrays a through pp1 one for one, in the same
    ''' order and with the same element types.
    ''' </summary>
    Public otb1() As TextBox
    Public ocb1() As ComboBox
    Public olb1() As Label
    Public opb() As PictureBox
    Public otextBox1() As TextBox
    Public ocp1() As RadioButton
    Public ocp2() As RadioButton
    Public osext() As String
    Public opp7() As FlowLayoutPanel
    Public opp1() As FlowLayoutPanel
    'mano sinistra quando è maggiore di uno
    Public ooa() As TreeNode
    Public ootb1() As TextBox
    Public oocb1() As ComboBox
    Public oolb1() As Label
    Public oopb() As PictureBox
    Public ootextBox1() As TextBox
    Public oocp1() As RadioButton
    Public oocp2() As RadioButton
    Public oosext() As String
    Public oopp7() As FlowLayoutPanel
    Public oopp1() As FlowLayoutPanel
    ''' <summary>
    ''' ocra and rtocra hold Double values rather than controls. Like the other arrays, they are
    ''' Nothing until sized.
    ''' </summary>
    Public ocra() As Double
    Public rtocra() As Double

End Class
