Partial Class Form6
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every control and number array is created before InitializeComponent. A Visual Basic bound
    ''' is the highest index, so TextBox(100) holds 101 slots, 0 to 100. Only the arrays exist here:
    ''' each slot stays Nothing until other code fills it, and an index above the bound throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Public Sub New()
        ' a holds 10001 tree-node slots, 0 to 10000. oa and ooa below have the same size.
        a = New System.Windows.Forms.TreeNode(10000) {}
        tb1 = New System.Windows.Forms.TextBox(100) {}
        cb1 = New System.Windows.Forms.ComboBox(100) {}
        ' lb1 has a bound of 200, twice that of the other label arrays.
        lb1 = New System.Windows.Forms.Label(200) {}
        pb = New System.Windows.Forms.PictureBox(100) {}
        textBox1 = New System.Windows.Forms.TextBox(1000) {}
        ' cp1 is indexed by panel number followed by the answer digit. The Fp7-13-2 choice reaches
        ' cp1(252), which fits within this bound of 1000.
        cp1 = New System.Windows.Forms.RadioButton(1000) {}
        cp2 = New System.Windows.Forms.RadioButton(1000) {}
        sext = New String(100) {}
        pp7 = New System.Windows.Forms.FlowLayoutPanel(100) {}
        pp1 = New System.Windows.Forms.FlowLayoutPanel(100) {}
        ' sarr holds 9 integers, 0 to 8, all starting at 0.
        sarr = New Integer(8) {}
        ' The u arrays form the third field set. Button2_Click saves utb1, ucb1 and ucp1 to table
        ' 16, beside tb1, cb1 and cp1 (table 14) and the o set (table 15).
        utb1 = New System.Windows.Forms.TextBox(100) {}
        ucb1 = New System.Windows.Forms.ComboBox(100) {}
        ulb1 = New System.Windows.Forms.Label(100) {}
        upb = New System.Windows.Forms.PictureBox(100) {}
        ucp1 = New System.Windows.Forms.RadioButton(1000) {}
        upp7 = New System.Windows.Forms.FlowLayoutPanel(100) {}
        upp1 = New System.Windows.Forms.FlowLayoutPanel(100) {}
        ' Each tabella array has 6 rows, indexed (row, column) from 0; for example tabella110(0,
        ' 0) is 20 and tabella110(5, 6) is 23. Each name ends in a digit from 0 to 5. Those ending
        ' in 0 to 2 have 7 columns, those ending in 3 or 4 have 5, and those ending in 5 have 4,
        ' so a column index must stay below that width.
        tabella110 = New Integer(,) {{20, 22, 25, 25, 26, 26, 31}, {10, 13, 15, 16, 18, 18, 22}, {21, 24, 26, 26, 28, 28, 34}, {10, 13, 16, 17, 19, 19, 23}, {19, 22, 24, 24, 25, 26, 31}, {10, 13, 16, 16, 18, 19, 23}}
        tabella111 = New Integer(,) {{14, 16, 21, 21, 22, 22, 26}, {8, 9, 13, 13, 15, 16, 18}, {16, 18, 23, 23, 25, 25, 30}, {8, 10, 13, 13, 15, 15, 18}, {13, 14, 20, 20, 21, 21, 26}, {8, 10, 12, 13, 14, 15, 18}}
        tabella112 = New Integer(,) {{16, 18, 19, 19, 20, 21, 25}, {8, 9, 11, 12, 13, 14, 16}, {18, 21, 22, 22, 23, 24, 28}, {8, 10, 11, 12, 13, 13, 16}, {15, 17, 19, 19, 20, 20, 24}, {8, 10, 11, 11, 12, 13, 15}}
        tabella113 = New Integer(,) {{15, 16, 19, 19, 24}, {8, 10, 12, 13, 16}, {17, 19, 22, 22, 27}, {8, 10, 12, 13, 16}, {14, 16, 19, 19, 23}, {8, 9, 11, 13, 15}}
        tabella114 = New Integer(,) {{13, 14, 16, 16, 20}, {7, 8, 10, 11, 13}, {14, 16, 19, 19, 23}, {7, 8, 9, 11, 13}, {12, 14, 16, 16, 20}, {7, 8, 9, 11, 13}}
        tabella115 = New Integer(,) {{12, 14, 14, 18}, {7, 8, 9, 11}, {14, 16, 16, 20}, {7, 8, 9, 11}, {12, 14, 14, 17}, {7, 8, 9, 10}}
        tabella210 = New Integer(,) {{14, 15, 17, 18, 20, 21, 22}, {6, 8, 10, 10, 11, 12, 14}, {14, 15, 17, 18, 20, 21, 22}, {6, 7, 9, 9, 10, 11, 13}, {11, 12, 14, 14, 16, 17, 18}, {5, 6, 8, 8, 9, 9, 12}}
        tabella211 = New Integer(,) {{15, 16, 16, 16, 18, 19, 20}, {6, 7, 7, 7, 8, 9, 11}, {14, 15, 16, 17, 19, 19, 21}, {6, 7, 8, 8, 9, 9, 11}, {11, 12, 14, 14, 16, 16, 17}, {6, 7, 7, 7, 8, 9, 11}}
        tabella212 = New Integer(,) {{12, 14, 14, 14, 15, 16, 17}, {5, 6, 6, 6, 7, 7, 9}, {11, 13, 14, 14, 16, 16, 17}, {5, 6, 6, 7, 7, 8, 10}, {9, 11, 12, 12, 13, 14, 15}, {5, 6, 6, 6, 7, 7, 9}}
        tabella213 = New Integer(,) {{12, 13, 14, 15, 17}, {5, 6, 6, 6, 8}, {12, 14, 15, 16, 18}, {8, 10, 12, 13, 16}, {11, 12, 12, 13, 15}, {5, 6, 6, 6, 8}}
        tabella214 = New Integer(,) {{12, 13, 14, 15, 17}, {5, 5, 5, 6, 8}, {12, 14, 15, 16, 18}, {5, 6, 6, 6, 8}, {11, 12, 12, 13, 15}, {5, 5, 5, 6, 7}}
        tabella215 = New Integer(,) {{12, 13, 14, 15}, {4, 4, 4, 6}, {12, 13, 14, 16}, {4, 4, 5, 6}, {10, 11, 12, 13}, {4, 4, 4, 6}}
        tabella100 = New Integer(,) {{14, 16, 18, 18, 19, 19, 23}, {8, 10, 12, 13, 15, 15, 18}, {19, 22, 25, 25, 27, 27, 32}, {10, 13, 16, 17, 19, 20, 24}, {22, 25, 28, 28, 30, 30, 36}, {11, 14, 17, 18, 20, 21, 25}}
        tabella101 = New Integer(,) {{11, 13, 16, 16, 17, 18, 21}, {6, 8, 10, 11, 12, 12, 15}, {15, 18, 23, 23, 24, 24, 29}, {8, 10, 13, 14, 16, 16, 19}, {18, 20, 26, 26, 27, 28, 33}, {9, 11, 14, 15, 17, 17, 20}}
        tabella102 = New Integer(,) {{13, 15, 15, 15, 16, 17, 20}, {7, 8, 9, 9, 10, 11, 13}, {18, 20, 21, 21, 23, 23, 28}, {9, 10, 12, 12, 14, 14, 17}, {20, 23, 24, 24, 26, 26, 31}, {9, 11, 12, 13, 15, 15, 18}}
        tabella103 = New Integer(,) {{12, 13, 15, 15, 19}, {7, 8, 9, 11, 13}, {17, 19, 22, 22, 27}, {16, 18, 21, 21, 26}, {18, 21, 24, 24, 30}, {9, 11, 13, 15, 18}}
        tabella104 = New Integer(,) {{10, 11, 13, 13, 16}, {6, 7, 8, 9, 10}, {14, 16, 18, 18, 23}, {7, 9, 10, 12, 14}, {16, 18, 21, 21, 26}, {8, 9, 11, 12, 15}}
        tabella105 = New Integer(,) {{10, 11, 11, 14}, {6, 6, 7, 9}, {13, 16, 16, 19}, {7, 9, 10, 12}, {15, 18, 18, 22}, {8, 9, 10, 12}}
        tabella200 = New Integer(,) {{13, 16, 17, 18, 20, 21, 22}, {6, 9, 10, 10, 11, 12, 15}, {14, 16, 18, 19, 21, 22, 23}, {6, 9, 10, 10, 11, 12, 14}, {15, 17, 19, 20, 22, 23, 24}, {5, 8, 9, 9, 10, 11, 13}}
        tabella201 = New Integer(,) {{13, 14, 16, 16, 18, 19, 20}, {7, 8, 9, 9, 10, 11, 13}, {14, 15, 16, 17, 19, 20, 21}, {7, 8, 9, 9, 10, 10, 13}, {15, 16, 17, 18, 20, 21, 22}, {6, 7, 8, 8, 9, 10, 12}}
        tabella202 = New Integer(,) {{10, 12, 13, 14, 15, 16, 17}, {6, 7, 7, 8, 8, 9, 11}, {10, 12, 14, 14, 16, 17, 18}, {5, 6, 7, 7, 8, 9, 11}, {11, 13, 15, 15, 17, 18, 19}, {5, 6, 7, 7, 7, 8, 10}}
        tabella203 = New Integer(,) {{12, 13, 14, 15, 17}, {6, 7, 7, 8, 10}, {13, 14, 15, 16, 18}, {6, 7, 7, 7, 10}, {13, 14, 15, 17, 19}, {6, 6, 6, 7, 9}}
        tabella204 = New Integer(,) {{12, 13, 14, 15, 17}, {6, 6, 7, 7, 9}, {13, 14, 15, 16, 18}, {5, 6, 6, 7, 9}, {13, 14, 15, 17, 19}, {5, 6, 6, 6, 8}}
        tabella205 = New Integer(,) {{12, 13, 14, 15}, {5, 5, 5, 7}, {12, 13, 14, 16}, {5, 5, 5, 7}, {13, 14, 14, 17}, {4, 5, 5, 6}}
        ' The o set mirrors the unprefixed set with the same bounds, except olb1, which stops at
        ' 100. cambiaval1 refills ocb1 slots 7 to 15 for Fp15 values.
        oa = New System.Windows.Forms.TreeNode(10000) {}
        otb1 = New System.Windows.Forms.TextBox(100) {}
        ocb1 = New System.Windows.Forms.ComboBox(100) {}
        olb1 = New System.Windows.Forms.Label(100) {}
        opb = New System.Windows.Forms.PictureBox(100) {}
        otextBox1 = New System.Windows.Forms.TextBox(1000) {}
        ocp1 = New System.Windows.Forms.RadioButton(1000) {}
        ocp2 = New System.Windows.Forms.RadioButton(1000) {}
        osext = New String(100) {}
        opp7 = New System.Windows.Forms.FlowLayoutPanel(100) {}
        opp1 = New System.Windows.Forms.FlowLayoutPanel(100) {}
        ' The oo set repeats the o set's sizes slot for slot.
        ooa = New System.Windows.Forms.TreeNode(10000) {}
        ootb1 = New System.Windows.Forms.TextBox(100) {}
        oocb1 = New System.Windows.Forms.ComboBox(100) {}
        oolb1 = New System.Windows.Forms.Label(100) {}
        oopb = New System.Windows.Forms.PictureBox(100) {}
        ootextBox1 = New System.Windows.Forms.TextBox(1000) {}
        oocp1 = New System.Windows.Forms.RadioButton(1000) {}
        oocp2 = New System.Windows.Forms.RadioButton(1000) {}
        oosext = New String(100) {}
        oopp7 = New System.Windows.Forms.FlowLayoutPanel(100) {}
        oopp1 = New System.Windows.Forms.FlowLayoutPanel(100) {}
        ' ocra and rtocra each hold 21 doubles, 0 to 20, all starting at 0.
        ocra = New Double(20) {}
        rtocra = New Double(20) {}
        InitializeComponent()
    End Sub

    Private Sub Button1_ControlAdded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Button1.ControlAdded

    End Sub

End Class
