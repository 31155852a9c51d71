Partial Class frmInpDen
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.DenTab = New System.Windows.Forms.TabControl
        Me.uriPage = New System.Windows.Forms.TabPage
        Me.txt売上金額端数 = New System.Windows.Forms.TextBox
        Me.txt売上税端数 = New System.Windows.Forms.TextBox
        Me.txt売上税率 = New System.Windows.Forms.TextBox
        Me.Label111 = New System.Windows.Forms.Label
        Me.uriTana10 = New System.Windows.Forms.TextBox
        Me.uriTana9 = New System.Windows.Forms.TextBox
        Me.uriTana8 = New System.Windows.Forms.TextBox
        Me.uriTana7 = New System.Windows.Forms.TextBox
        Me.uriTana6 = New System.Windows.Forms.TextBox
        Me.uriTana5 = New System.Windows.Forms.TextBox
        Me.uriTana4 = New System.Windows.Forms.TextBox
        Me.uriTana3 = New System.Windows.Forms.TextBox
        Me.uriTana2 = New System.Windows.Forms.TextBox
        Me.uriTana1 = New System.Windows.Forms.TextBox
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.uriGkei = New System.Windows.Forms.TextBox
        Me.uriGenka9 = New System.Windows.Forms.TextBox
        Me.uriBikoh = New System.Windows.Forms.TextBox
        Me.uriZei = New System.Windows.Forms.TextBox
        Me.uriSkei = New System.Windows.Forms.TextBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.uriZei10 = New System.Windows.Forms.TextBox
        Me.uriZei9 = New System.Windows.Forms.TextBox
        Me.uriZei8 = New System.Windows.Forms.TextBox
        Me.uriZei7 = New System.Windows.Forms.TextBox
        Me.uriZei6 = New System.Windows.Forms.TextBox
        Me.uriZei5 = New System.Windows.Forms.TextBox
        Me.uriZei4 = New System.Windows.Forms.TextBox
        Me.uriZei3 = New System.Windows.Forms.TextBox
        Me.uriZei2 = New System.Windows.Forms.TextBox
        Me.uriZei1 = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.uriGenka10 = New System.Windows.Forms.TextBox
        Me.uriGenka8 = New System.Windows.Forms.TextBox
        Me.uriGenka7 = New System.Windows.Forms.TextBox
        Me.uriGenka6 = New System.Windows.Forms.TextBox
        Me.uriGenka5 = New System.Windows.Forms.TextBox
        Me.uriGenka4 = New System.Windows.Forms.TextBox
        Me.uriGenka3 = New System.Windows.Forms.TextBox
        Me.uriGenka2 = New System.Windows.Forms.TextBox
        Me.uriGenka1 = New System.Windows.Forms.TextBox
        Me.uriKin10 = New System.Windows.Forms.TextBox
        Me.uriKin9 = New System.Windows.Forms.TextBox
        Me.uriKin8 = New System.Windows.Forms.TextBox
        Me.uriKin7 = New System.Windows.Forms.TextBox
        Me.uriKin6 = New System.Windows.Forms.TextBox
        Me.uriKin5 = New System.Windows.Forms.TextBox
        Me.uriKin4 = New System.Windows.Forms.TextBox
        Me.uriKin3 = New System.Windows.Forms.TextBox
        Me.uriKin2 = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.uriKin1 = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.uriTanka10 = New System.Windows.Forms.TextBox
        Me.uriTanka9 = New System.Windows.Forms.TextBox
        Me.uriTanka8 = New System.Windows.Forms.TextBox
        Me.uriTanka7 = New System.Windows.Forms.TextBox
        Me.uriTanka6 = New System.Windows.Forms.TextBox
        Me.uriTanka5 = New System.Windows.Forms.TextBox
        Me.uriTanka4 = New System.Windows.Forms.TextBox
        Me.uriTanka3 = New System.Windows.Forms.TextBox
        Me.uriTanka2 = New System.Windows.Forms.TextBox
        Me.uriTanka1 = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.uriTan10 = New System.Windows.Forms.TextBox
        Me.uriTan9 = New System.Windows.Forms.TextBox
        Me.uriTan8 = New System.Windows.Forms.TextBox
        Me.uriTan7 = New System.Windows.Forms.TextBox
        Me.uriTan6 = New System.Windows.Forms.TextBox
        Me.uriTan5 = New System.Windows.Forms.TextBox
        Me.uriTan4 = New System.Windows.Forms.TextBox
        Me.uriTan3 = New System.Windows.Forms.TextBox
        Me.uriTan2 = New System.Windows.Forms.TextBox
        Me.uriTan1 = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.uriSu10 = New System.Windows.Forms.TextBox
        Me.uriSu9 = New System.Windows.Forms.TextBox
        Me.uriSu8 = New System.Windows.Forms.TextBox
        Me.uriSu7 = New System.Windows.Forms.TextBox
        Me.uriSu6 = New System.Windows.Forms.TextBox
        Me.uriSu5 = New System.Windows.Forms.TextBox
        Me.uriSu4 = New System.Windows.Forms.TextBox
        Me.uriSu3 = New System.Windows.Forms.TextBox
        Me.uriSu2 = New System.Windows.Forms.TextBox
        Me.uriSu1 = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.uriKikaku10 = New System.Windows.Forms.TextBox
        Me.uriKikaku9 = New System.Windows.Forms.TextBox
        Me.uriKikaku8 = New System.Windows.Forms.TextBox
        Me.uriKikaku7 = New System.Windows.Forms.TextBox
        Me.uriKikaku6 = New System.Windows.Forms.TextBox
        Me.uriKikaku5 = New System.Windows.Forms.TextBox
        Me.uriKikaku4 = New System.Windows.Forms.TextBox
        Me.uriKikaku3 = New System.Windows.Forms.TextBox
        Me.uriKikaku2 = New System.Windows.Forms.TextBox
        Me.uriKikaku1 = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.uriSyName10 = New System.Windows.Forms.TextBox
        Me.uriSyName9 = New System.Windows.Forms.TextBox
        Me.uriSyName8 = New System.Windows.Forms.TextBox
        Me.uriSyName7 = New System.Windows.Forms.TextBox
        Me.uriSyName6 = New System.Windows.Forms.TextBox
        Me.uriSyName5 = New System.Windows.Forms.TextBox
        Me.uriSyName4 = New System.Windows.Forms.TextBox
        Me.uriSyName3 = New System.Windows.Forms.TextBox
        Me.uriSyName2 = New System.Windows.Forms.TextBox
        Me.uriSyName1 = New System.Windows.Forms.TextBox
        Me.lbUriGyo10 = New System.Windows.Forms.Label
        Me.lbUriGyo9 = New System.Windows.Forms.Label
        Me.lbUriGyo8 = New System.Windows.Forms.Label
        Me.lbUriGyo7 = New System.Windows.Forms.Label
        Me.lbUriGyo6 = New System.Windows.Forms.Label
        Me.lbUriGyo5 = New System.Windows.Forms.Label
        Me.lbUriGyo4 = New System.Windows.Forms.Label
        Me.lbUriGyo3 = New System.Windows.Forms.Label
        Me.lbUriGyo2 = New System.Windows.Forms.Label
        Me.lbUriGyo1 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.uriSyCode10 = New System.Windows.Forms.TextBox
        Me.uriSyCode9 = New System.Windows.Forms.TextBox
        Me.uriSyCode8 = New System.Windows.Forms.TextBox
        Me.uriSyCode7 = New System.Windows.Forms.TextBox
        Me.uriSyCode6 = New System.Windows.Forms.TextBox
        Me.uriSyCode5 = New System.Windows.Forms.TextBox
        Me.uriSyCode4 = New System.Windows.Forms.TextBox
        Me.uriSyCode3 = New System.Windows.Forms.TextBox
        Me.uriSyCode2 = New System.Windows.Forms.TextBox
        Me.uriSyCode1 = New System.Windows.Forms.TextBox
        Me.nyuPage = New System.Windows.Forms.TabPage
        Me.nyuGp = New System.Windows.Forms.GroupBox
        Me.nyuTgBkName = New System.Windows.Forms.TextBox
        Me.Label45 = New System.Windows.Forms.Label
        Me.nyuTgNo = New System.Windows.Forms.TextBox
        Me.Label44 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.nyuTgDate = New System.Windows.Forms.TextBox
        Me.nyuBikoh8 = New System.Windows.Forms.TextBox
        Me.nyuBikoh7 = New System.Windows.Forms.TextBox
        Me.nyuBikoh6 = New System.Windows.Forms.TextBox
        Me.nyuBikoh5 = New System.Windows.Forms.TextBox
        Me.nyuBikoh4 = New System.Windows.Forms.TextBox
        Me.nyuBikoh3 = New System.Windows.Forms.TextBox
        Me.nyuBikoh2 = New System.Windows.Forms.TextBox
        Me.nyuBikoh1 = New System.Windows.Forms.TextBox
        Me.Label53 = New System.Windows.Forms.Label
        Me.nyuKin8 = New System.Windows.Forms.TextBox
        Me.nyuKin7 = New System.Windows.Forms.TextBox
        Me.nyuKin6 = New System.Windows.Forms.TextBox
        Me.nyuKin5 = New System.Windows.Forms.TextBox
        Me.nyuKin4 = New System.Windows.Forms.TextBox
        Me.nyuKin3 = New System.Windows.Forms.TextBox
        Me.nyuKin2 = New System.Windows.Forms.TextBox
        Me.nyuKin1 = New System.Windows.Forms.TextBox
        Me.Label51 = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.lbNyuGyo8 = New System.Windows.Forms.Label
        Me.lbNyuGyo7 = New System.Windows.Forms.Label
        Me.lbNyuGyo6 = New System.Windows.Forms.Label
        Me.lbNyuGyo5 = New System.Windows.Forms.Label
        Me.lbNyuGyo4 = New System.Windows.Forms.Label
        Me.lbNyuGyo3 = New System.Windows.Forms.Label
        Me.lbNyuGyo2 = New System.Windows.Forms.Label
        Me.syuSyCode8 = New System.Windows.Forms.TextBox
        Me.syuSyCode7 = New System.Windows.Forms.TextBox
        Me.syuSyCode6 = New System.Windows.Forms.TextBox
        Me.syuSyCode5 = New System.Windows.Forms.TextBox
        Me.syuSyCode4 = New System.Windows.Forms.TextBox
        Me.syuSyCode3 = New System.Windows.Forms.TextBox
        Me.syuSyCode2 = New System.Windows.Forms.TextBox
        Me.lbNyuGyo1 = New System.Windows.Forms.Label
        Me.syuSyCode1 = New System.Windows.Forms.TextBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.shiPage = New System.Windows.Forms.TabPage
        Me.txt仕入金額端数 = New System.Windows.Forms.TextBox
        Me.txt仕入税端数 = New System.Windows.Forms.TextBox
        Me.txt仕入税率 = New System.Windows.Forms.TextBox
        Me.Label112 = New System.Windows.Forms.Label
        Me.shiTana10 = New System.Windows.Forms.TextBox
        Me.shiTana9 = New System.Windows.Forms.TextBox
        Me.shiTana8 = New System.Windows.Forms.TextBox
        Me.shiTana7 = New System.Windows.Forms.TextBox
        Me.shiTana6 = New System.Windows.Forms.TextBox
        Me.shiTana5 = New System.Windows.Forms.TextBox
        Me.shiTana4 = New System.Windows.Forms.TextBox
        Me.shiTana3 = New System.Windows.Forms.TextBox
        Me.shiTana2 = New System.Windows.Forms.TextBox
        Me.shiTana1 = New System.Windows.Forms.TextBox
        Me.Label95 = New System.Windows.Forms.Label
        Me.shiBikoh = New System.Windows.Forms.TextBox
        Me.Label94 = New System.Windows.Forms.Label
        Me.Label93 = New System.Windows.Forms.Label
        Me.Label82 = New System.Windows.Forms.Label
        Me.shiGkei = New System.Windows.Forms.TextBox
        Me.shiZei = New System.Windows.Forms.TextBox
        Me.shiSkei = New System.Windows.Forms.TextBox
        Me.shiZei10 = New System.Windows.Forms.TextBox
        Me.shiZei9 = New System.Windows.Forms.TextBox
        Me.shiZei8 = New System.Windows.Forms.TextBox
        Me.shiZei7 = New System.Windows.Forms.TextBox
        Me.shiZei6 = New System.Windows.Forms.TextBox
        Me.shiZei5 = New System.Windows.Forms.TextBox
        Me.shiZei4 = New System.Windows.Forms.TextBox
        Me.shiZei3 = New System.Windows.Forms.TextBox
        Me.shiZei2 = New System.Windows.Forms.TextBox
        Me.shiKin10 = New System.Windows.Forms.TextBox
        Me.shiKin9 = New System.Windows.Forms.TextBox
        Me.shiKin8 = New System.Windows.Forms.TextBox
        Me.shiKin7 = New System.Windows.Forms.TextBox
        Me.shiKin6 = New System.Windows.Forms.TextBox
        Me.shiKin5 = New System.Windows.Forms.TextBox
        Me.shiKin4 = New System.Windows.Forms.TextBox
        Me.shiKin3 = New System.Windows.Forms.TextBox
        Me.shiKin2 = New System.Windows.Forms.TextBox
        Me.shiTanka10 = New System.Windows.Forms.TextBox
        Me.shiTanka9 = New System.Windows.Forms.TextBox
        Me.shiTanka8 = New System.Windows.Forms.TextBox
        Me.shiTanka7 = New System.Windows.Forms.TextBox
        Me.shiTanka6 = New System.Windows.Forms.TextBox
        Me.shiTanka5 = New System.Windows.Forms.TextBox
        Me.shiTanka4 = New System.Windows.Forms.TextBox
        Me.shiTanka3 = New System.Windows.Forms.TextBox
        Me.shiTanka2 = New System.Windows.Forms.TextBox
        Me.shiTan10 = New System.Windows.Forms.TextBox
        Me.shiTan9 = New System.Windows.Forms.TextBox
        Me.shiTan8 = New System.Windows.Forms.TextBox
        Me.shiTan7 = New System.Windows.Forms.TextBox
        Me.shiTan6 = New System.Windows.Forms.TextBox
        Me.shiTan5 = New System.Windows.Forms.TextBox
        Me.shiTan4 = New System.Windows.Forms.TextBox
        Me.shiTan3 = New System.Windows.Forms.TextBox
        Me.shiTan2 = New System.Windows.Forms.TextBox
        Me.shiSu10 = New System.Windows.Forms.TextBox
        Me.shiSu9 = New System.Windows.Forms.TextBox
        Me.shiSu8 = New System.Windows.Forms.TextBox
        Me.shiSu7 = New System.Windows.Forms.TextBox
        Me.shiSu6 = New System.Windows.Forms.TextBox
        Me.shiSu5 = New System.Windows.Forms.TextBox
        Me.shiSu4 = New System.Windows.Forms.TextBox
        Me.shiSu3 = New System.Windows.Forms.TextBox
        Me.shiSu2 = New System.Windows.Forms.TextBox
        Me.shiKikaku10 = New System.Windows.Forms.TextBox
        Me.shiKikaku9 = New System.Windows.Forms.TextBox
        Me.shiKikaku8 = New System.Windows.Forms.TextBox
        Me.shiKikaku7 = New System.Windows.Forms.TextBox
        Me.shiKikaku6 = New System.Windows.Forms.TextBox
        Me.shiKikaku5 = New System.Windows.Forms.TextBox
        Me.shiKikaku4 = New System.Windows.Forms.TextBox
        Me.shiKikaku3 = New System.Windows.Forms.TextBox
        Me.shiKikaku2 = New System.Windows.Forms.TextBox
        Me.shiSyName10 = New System.Windows.Forms.TextBox
        Me.shiSyName9 = New System.Windows.Forms.TextBox
        Me.shiSyName8 = New System.Windows.Forms.TextBox
        Me.shiSyName7 = New System.Windows.Forms.TextBox
        Me.shiSyName6 = New System.Windows.Forms.TextBox
        Me.shiSyName5 = New System.Windows.Forms.TextBox
        Me.shiSyName4 = New System.Windows.Forms.TextBox
        Me.shiSyName3 = New System.Windows.Forms.TextBox
        Me.shiSyName2 = New System.Windows.Forms.TextBox
        Me.shiSyCode10 = New System.Windows.Forms.TextBox
        Me.shiSyCode9 = New System.Windows.Forms.TextBox
        Me.shiSyCode8 = New System.Windows.Forms.TextBox
        Me.shiSyCode7 = New System.Windows.Forms.TextBox
        Me.shiSyCode6 = New System.Windows.Forms.TextBox
        Me.shiSyCode5 = New System.Windows.Forms.TextBox
        Me.shiSyCode4 = New System.Windows.Forms.TextBox
        Me.shiSyCode3 = New System.Windows.Forms.TextBox
        Me.shiSyCode2 = New System.Windows.Forms.TextBox
        Me.shiZei1 = New System.Windows.Forms.TextBox
        Me.shiKin1 = New System.Windows.Forms.TextBox
        Me.shiTanka1 = New System.Windows.Forms.TextBox
        Me.shiTan1 = New System.Windows.Forms.TextBox
        Me.shiSu1 = New System.Windows.Forms.TextBox
        Me.shiKikaku1 = New System.Windows.Forms.TextBox
        Me.shiSyName1 = New System.Windows.Forms.TextBox
        Me.shiSyCode1 = New System.Windows.Forms.TextBox
        Me.lbShiGyo10 = New System.Windows.Forms.Label
        Me.lbShiGyo9 = New System.Windows.Forms.Label
        Me.lbShiGyo8 = New System.Windows.Forms.Label
        Me.lbShiGyo7 = New System.Windows.Forms.Label
        Me.lbShiGyo6 = New System.Windows.Forms.Label
        Me.lbShiGyo5 = New System.Windows.Forms.Label
        Me.lbShiGyo4 = New System.Windows.Forms.Label
        Me.lbShiGyo3 = New System.Windows.Forms.Label
        Me.lbShiGyo2 = New System.Windows.Forms.Label
        Me.lbShiGyo1 = New System.Windows.Forms.Label
        Me.Label81 = New System.Windows.Forms.Label
        Me.Label80 = New System.Windows.Forms.Label
        Me.Label79 = New System.Windows.Forms.Label
        Me.Label78 = New System.Windows.Forms.Label
        Me.Label77 = New System.Windows.Forms.Label
        Me.Label76 = New System.Windows.Forms.Label
        Me.Label75 = New System.Windows.Forms.Label
        Me.Label74 = New System.Windows.Forms.Label
        Me.Label73 = New System.Windows.Forms.Label
        Me.harPage = New System.Windows.Forms.TabPage
        Me.harGp = New System.Windows.Forms.GroupBox
        Me.harTgBkName = New System.Windows.Forms.TextBox
        Me.Label108 = New System.Windows.Forms.Label
        Me.harTgNo = New System.Windows.Forms.TextBox
        Me.Label109 = New System.Windows.Forms.Label
        Me.Label110 = New System.Windows.Forms.Label
        Me.harTgDate = New System.Windows.Forms.TextBox
        Me.harKin8 = New System.Windows.Forms.TextBox
        Me.harKin7 = New System.Windows.Forms.TextBox
        Me.harKin6 = New System.Windows.Forms.TextBox
        Me.harKin5 = New System.Windows.Forms.TextBox
        Me.harKin4 = New System.Windows.Forms.TextBox
        Me.harKin3 = New System.Windows.Forms.TextBox
        Me.harKin2 = New System.Windows.Forms.TextBox
        Me.harBikoh8 = New System.Windows.Forms.TextBox
        Me.harBikoh7 = New System.Windows.Forms.TextBox
        Me.harBikoh6 = New System.Windows.Forms.TextBox
        Me.harBikoh5 = New System.Windows.Forms.TextBox
        Me.harBikoh4 = New System.Windows.Forms.TextBox
        Me.harBikoh3 = New System.Windows.Forms.TextBox
        Me.harBikoh2 = New System.Windows.Forms.TextBox
        Me.harKin1 = New System.Windows.Forms.TextBox
        Me.harBikoh1 = New System.Windows.Forms.TextBox
        Me.TextBox182 = New System.Windows.Forms.TextBox
        Me.TextBox181 = New System.Windows.Forms.TextBox
        Me.TextBox180 = New System.Windows.Forms.TextBox
        Me.TextBox179 = New System.Windows.Forms.TextBox
        Me.TextBox178 = New System.Windows.Forms.TextBox
        Me.TextBox177 = New System.Windows.Forms.TextBox
        Me.TextBox176 = New System.Windows.Forms.TextBox
        Me.TextBox175 = New System.Windows.Forms.TextBox
        Me.lbHarGyo8 = New System.Windows.Forms.Label
        Me.lbHarGyo7 = New System.Windows.Forms.Label
        Me.lbHarGyo6 = New System.Windows.Forms.Label
        Me.lbHarGyo5 = New System.Windows.Forms.Label
        Me.lbHarGyo4 = New System.Windows.Forms.Label
        Me.lbHarGyo3 = New System.Windows.Forms.Label
        Me.lbHarGyo2 = New System.Windows.Forms.Label
        Me.lbHarGyo1 = New System.Windows.Forms.Label
        Me.Label99 = New System.Windows.Forms.Label
        Me.Label98 = New System.Windows.Forms.Label
        Me.Label97 = New System.Windows.Forms.Label
        Me.Label96 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.TextBox71 = New System.Windows.Forms.TextBox
        Me.TextBox72 = New System.Windows.Forms.TextBox
        Me.TextBox73 = New System.Windows.Forms.TextBox
        Me.TextBox74 = New System.Windows.Forms.TextBox
        Me.TextBox75 = New System.Windows.Forms.TextBox
        Me.TextBox76 = New System.Windows.Forms.TextBox
        Me.TextBox77 = New System.Windows.Forms.TextBox
        Me.TextBox78 = New System.Windows.Forms.TextBox
        Me.TextBox79 = New System.Windows.Forms.TextBox
        Me.TextBox80 = New System.Windows.Forms.TextBox
        Me.TextBox81 = New System.Windows.Forms.TextBox
        Me.TextBox82 = New System.Windows.Forms.TextBox
        Me.TextBox83 = New System.Windows.Forms.TextBox
        Me.TextBox84 = New System.Windows.Forms.TextBox
        Me.TextBox85 = New System.Windows.Forms.TextBox
        Me.TextBox86 = New System.Windows.Forms.TextBox
        Me.TextBox87 = New System.Windows.Forms.TextBox
        Me.TextBox88 = New System.Windows.Forms.TextBox
        Me.TextBox89 = New System.Windows.Forms.TextBox
        Me.TextBox90 = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.TextBox91 = New System.Windows.Forms.TextBox
        Me.TextBox92 = New System.Windows.Forms.TextBox
        Me.TextBox93 = New System.Windows.Forms.TextBox
        Me.TextBox94 = New System.Windows.Forms.TextBox
        Me.TextBox95 = New System.Windows.Forms.TextBox
        Me.TextBox96 = New System.Windows.Forms.TextBox
        Me.TextBox97 = New System.Windows.Forms.TextBox
        Me.TextBox98 = New System.Windows.Forms.TextBox
        Me.TextBox99 = New System.Windows.Forms.TextBox
        Me.TextBox100 = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.TextBox101 = New System.Windows.Forms.TextBox
        Me.TextBox102 = New System.Windows.Forms.TextBox
        Me.TextBox103 = New System.Windows.Forms.TextBox
        Me.TextBox104 = New System.Windows.Forms.TextBox
        Me.TextBox105 = New System.Windows.Forms.TextBox
        Me.TextBox106 = New System.Windows.Forms.TextBox
        Me.TextBox107 = New System.Windows.Forms.TextBox
        Me.TextBox108 = New System.Windows.Forms.TextBox
        Me.TextBox109 = New System.Windows.Forms.TextBox
        Me.TextBox110 = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.TextBox111 = New System.Windows.Forms.TextBox
        Me.TextBox112 = New System.Windows.Forms.TextBox
        Me.TextBox113 = New System.Windows.Forms.TextBox
        Me.TextBox114 = New System.Windows.Forms.TextBox
        Me.TextBox115 = New System.Windows.Forms.TextBox
        Me.TextBox116 = New System.Windows.Forms.TextBox
        Me.TextBox117 = New System.Windows.Forms.TextBox
        Me.TextBox118 = New System.Windows.Forms.TextBox
        Me.TextBox119 = New System.Windows.Forms.TextBox
        Me.TextBox120 = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.TextBox121 = New System.Windows.Forms.TextBox
        Me.TextBox122 = New System.Windows.Forms.TextBox
        Me.TextBox123 = New System.Windows.Forms.TextBox
        Me.TextBox124 = New System.Windows.Forms.TextBox
        Me.TextBox125 = New System.Windows.Forms.TextBox
        Me.TextBox126 = New System.Windows.Forms.TextBox
        Me.TextBox127 = New System.Windows.Forms.TextBox
        Me.TextBox128 = New System.Windows.Forms.TextBox
        Me.TextBox129 = New System.Windows.Forms.TextBox
        Me.TextBox130 = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.TextBox131 = New System.Windows.Forms.TextBox
        Me.TextBox132 = New System.Windows.Forms.TextBox
        Me.TextBox133 = New System.Windows.Forms.TextBox
        Me.TextBox134 = New System.Windows.Forms.TextBox
        Me.TextBox135 = New System.Windows.Forms.TextBox
        Me.TextBox136 = New System.Windows.Forms.TextBox
        Me.TextBox137 = New System.Windows.Forms.TextBox
        Me.TextBox138 = New System.Windows.Forms.TextBox
        Me.TextBox139 = New System.Windows.Forms.TextBox
        Me.TextBox140 = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.TextBox141 = New System.Windows.Forms.TextBox
        Me.TextBox142 = New System.Windows.Forms.TextBox
        Me.TextBox143 = New System.Windows.Forms.TextBox
        Me.TextBox144 = New System.Windows.Forms.TextBox
        Me.TextBox145 = New System.Windows.Forms.TextBox
        Me.TextBox146 = New System.Windows.Forms.TextBox
        Me.TextBox147 = New System.Windows.Forms.TextBox
        Me.TextBox148 = New System.Windows.Forms.TextBox
        Me.TextBox149 = New System.Windows.Forms.TextBox
        Me.TextBox150 = New System.Windows.Forms.TextBox
        Me.StatusStrip = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabelInfo = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabelOp = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabelCnt = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabelBar = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripPrgBar = New System.Windows.Forms.ToolStripProgressBar
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbDay = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbMonth = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbNen = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtDenNo = New System.Windows.Forms.TextBox
        Me.btnBackAll = New System.Windows.Forms.Button
        Me.btnBack = New System.Windows.Forms.Button
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnNextAll = New System.Windows.Forms.Button
        Me.btnSearch = New System.Windows.Forms.Button
        Me.btnDel = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnClear = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cmbTanto = New System.Windows.Forms.ComboBox
        Me.Label115 = New System.Windows.Forms.Label
        Me.Label113 = New System.Windows.Forms.Label
        Me.Label114 = New System.Windows.Forms.Label
        Me.txtTrZei = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtTrYaku = New System.Windows.Forms.TextBox
        Me.txtTrShime = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtTrAdr = New System.Windows.Forms.TextBox
        Me.txtTrName = New System.Windows.Forms.TextBox
        Me.txtTrCode = New System.Windows.Forms.TextBox
        Me.ToolStrip = New System.Windows.Forms.ToolStrip
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.Label49 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Label52 = New System.Windows.Forms.Label
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.TextBox10 = New System.Windows.Forms.TextBox
        Me.TextBox11 = New System.Windows.Forms.TextBox
        Me.TextBox12 = New System.Windows.Forms.TextBox
        Me.TextBox13 = New System.Windows.Forms.TextBox
        Me.TextBox14 = New System.Windows.Forms.TextBox
        Me.Label54 = New System.Windows.Forms.Label
        Me.TextBox15 = New System.Windows.Forms.TextBox
        Me.TextBox16 = New System.Windows.Forms.TextBox
        Me.TextBox17 = New System.Windows.Forms.TextBox
        Me.TextBox18 = New System.Windows.Forms.TextBox
        Me.TextBox19 = New System.Windows.Forms.TextBox
        Me.TextBox20 = New System.Windows.Forms.TextBox
        Me.TextBox21 = New System.Windows.Forms.TextBox
        Me.TextBox22 = New System.Windows.Forms.TextBox
        Me.TextBox23 = New System.Windows.Forms.TextBox
        Me.TextBox24 = New System.Windows.Forms.TextBox
        Me.TextBox25 = New System.Windows.Forms.TextBox
        Me.TextBox26 = New System.Windows.Forms.TextBox
        Me.TextBox27 = New System.Windows.Forms.TextBox
        Me.TextBox28 = New System.Windows.Forms.TextBox
        Me.TextBox29 = New System.Windows.Forms.TextBox
        Me.TextBox30 = New System.Windows.Forms.TextBox
        Me.TextBox31 = New System.Windows.Forms.TextBox
        Me.TextBox32 = New System.Windows.Forms.TextBox
        Me.TextBox33 = New System.Windows.Forms.TextBox
        Me.Label55 = New System.Windows.Forms.Label
        Me.TextBox34 = New System.Windows.Forms.TextBox
        Me.Label56 = New System.Windows.Forms.Label
        Me.TextBox35 = New System.Windows.Forms.TextBox
        Me.TextBox36 = New System.Windows.Forms.TextBox
        Me.TextBox37 = New System.Windows.Forms.TextBox
        Me.TextBox38 = New System.Windows.Forms.TextBox
        Me.TextBox39 = New System.Windows.Forms.TextBox
        Me.TextBox40 = New System.Windows.Forms.TextBox
        Me.TextBox41 = New System.Windows.Forms.TextBox
        Me.TextBox42 = New System.Windows.Forms.TextBox
        Me.TextBox43 = New System.Windows.Forms.TextBox
        Me.TextBox44 = New System.Windows.Forms.TextBox
        Me.Label57 = New System.Windows.Forms.Label
        Me.TextBox45 = New System.Windows.Forms.TextBox
        Me.TextBox46 = New System.Windows.Forms.TextBox
        Me.TextBox47 = New System.Windows.Forms.TextBox
        Me.TextBox48 = New System.Windows.Forms.TextBox
        Me.TextBox49 = New System.Windows.Forms.TextBox
        Me.TextBox50 = New System.Windows.Forms.TextBox
        Me.TextBox51 = New System.Windows.Forms.TextBox
        Me.TextBox52 = New System.Windows.Forms.TextBox
        Me.TextBox53 = New System.Windows.Forms.TextBox
        Me.TextBox54 = New System.Windows.Forms.TextBox
        Me.Label58 = New System.Windows.Forms.Label
        Me.TextBox55 = New System.Windows.Forms.TextBox
        Me.TextBox56 = New System.Windows.Forms.TextBox
        Me.TextBox57 = New System.Windows.Forms.TextBox
        Me.TextBox58 = New System.Windows.Forms.TextBox
        Me.TextBox59 = New System.Windows.Forms.TextBox
        Me.TextBox60 = New System.Windows.Forms.TextBox
        Me.TextBox61 = New System.Windows.Forms.TextBox
        Me.TextBox62 = New System.Windows.Forms.TextBox
        Me.TextBox63 = New System.Windows.Forms.TextBox
        Me.TextBox64 = New System.Windows.Forms.TextBox
        Me.Label59 = New System.Windows.Forms.Label
        Me.Label60 = New System.Windows.Forms.Label
        Me.TextBox65 = New System.Windows.Forms.TextBox
        Me.TextBox66 = New System.Windows.Forms.TextBox
        Me.TextBox67 = New System.Windows.Forms.TextBox
        Me.TextBox68 = New System.Windows.Forms.TextBox
        Me.TextBox69 = New System.Windows.Forms.TextBox
        Me.TextBox70 = New System.Windows.Forms.TextBox
        Me.TextBox151 = New System.Windows.Forms.TextBox
        Me.TextBox152 = New System.Windows.Forms.TextBox
        Me.TextBox153 = New System.Windows.Forms.TextBox
        Me.TextBox154 = New System.Windows.Forms.TextBox
        Me.Label61 = New System.Windows.Forms.Label
        Me.TextBox155 = New System.Windows.Forms.TextBox
        Me.TextBox156 = New System.Windows.Forms.TextBox
        Me.TextBox157 = New System.Windows.Forms.TextBox
        Me.TextBox158 = New System.Windows.Forms.TextBox
        Me.TextBox159 = New System.Windows.Forms.TextBox
        Me.TextBox160 = New System.Windows.Forms.TextBox
        Me.TextBox161 = New System.Windows.Forms.TextBox
        Me.TextBox162 = New System.Windows.Forms.TextBox
        Me.TextBox163 = New System.Windows.Forms.TextBox
        Me.TextBox164 = New System.Windows.Forms.TextBox
        Me.Label62 = New System.Windows.Forms.Label
        Me.Label63 = New System.Windows.Forms.Label
        Me.Label64 = New System.Windows.Forms.Label
        Me.Label65 = New System.Windows.Forms.Label
        Me.Label66 = New System.Windows.Forms.Label
        Me.Label67 = New System.Windows.Forms.Label
        Me.Label68 = New System.Windows.Forms.Label
        Me.Label69 = New System.Windows.Forms.Label
        Me.Label70 = New System.Windows.Forms.Label
        Me.Label71 = New System.Windows.Forms.Label
        Me.Label72 = New System.Windows.Forms.Label
        Me.TextBox165 = New System.Windows.Forms.TextBox
        Me.TextBox166 = New System.Windows.Forms.TextBox
        Me.TextBox167 = New System.Windows.Forms.TextBox
        Me.TextBox168 = New System.Windows.Forms.TextBox
        Me.TextBox169 = New System.Windows.Forms.TextBox
        Me.TextBox170 = New System.Windows.Forms.TextBox
        Me.TextBox171 = New System.Windows.Forms.TextBox
        Me.TextBox172 = New System.Windows.Forms.TextBox
        Me.TextBox173 = New System.Windows.Forms.TextBox
        Me.TextBox174 = New System.Windows.Forms.TextBox
        Me.Label83 = New System.Windows.Forms.Label
        Me.Label84 = New System.Windows.Forms.Label
        Me.Label85 = New System.Windows.Forms.Label
        Me.Label86 = New System.Windows.Forms.Label
        Me.Label87 = New System.Windows.Forms.Label
        Me.Label88 = New System.Windows.Forms.Label
        Me.Label89 = New System.Windows.Forms.Label
        Me.Label90 = New System.Windows.Forms.Label
        Me.Label91 = New System.Windows.Forms.Label
        Me.Label92 = New System.Windows.Forms.Label
        Me.kubGp = New System.Windows.Forms.GroupBox
        Me.opNebiki = New System.Windows.Forms.RadioButton
        Me.opHen = New System.Windows.Forms.RadioButton
        Me.opUri = New System.Windows.Forms.RadioButton
        Me.chkTrSel = New System.Windows.Forms.CheckBox
        Me.chkPrint = New System.Windows.Forms.CheckBox
        Me.chkPreview = New System.Windows.Forms.CheckBox
        Me.chkJyuryo = New System.Windows.Forms.CheckBox
        Me.gpPrint = New System.Windows.Forms.GroupBox
        Me.chkAllClr = New System.Windows.Forms.CheckBox
        Me.DenTab.SuspendLayout()
        Me.uriPage.SuspendLayout()
        Me.nyuPage.SuspendLayout()
        Me.nyuGp.SuspendLayout()
        Me.shiPage.SuspendLayout()
        Me.harPage.SuspendLayout()
        Me.harGp.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.kubGp.SuspendLayout()
        Me.gpPrint.SuspendLayout()
        Me.SuspendLayout()
        '
        'DenTab
        '
        Me.DenTab.Controls.Add(Me.uriPage)
        Me.DenTab.Controls.Add(Me.nyuPage)
        Me.DenTab.Controls.Add(Me.shiPage)
        Me.DenTab.Controls.Add(Me.harPage)
        Me.DenTab.Location = New System.Drawing.Point(16, 146)
        Me.DenTab.Name = "DenTab"
        Me.DenTab.SelectedIndex = 0
        Me.DenTab.Size = New System.Drawing.Size(826, 318)
        Me.DenTab.TabIndex = 0
        Me.DenTab.TabStop = False
        '
        'uriPage
        '
        Me.uriPage.BackColor = System.Drawing.SystemColors.Control
        Me.uriPage.Controls.Add(Me.txt売上金額端数)
        Me.uriPage.Controls.Add(Me.txt売上税端数)
        Me.uriPage.Controls.Add(Me.txt売上税率)
        Me.uriPage.Controls.Add(Me.Label111)
        Me.uriPage.Controls.Add(Me.uriTana10)
        Me.uriPage.Controls.Add(Me.uriTana9)
        Me.uriPage.Controls.Add(Me.uriTana8)
        Me.uriPage.Controls.Add(Me.uriTana7)
        Me.uriPage.Controls.Add(Me.uriTana6)
        Me.uriPage.Controls.Add(Me.uriTana5)
        Me.uriPage.Controls.Add(Me.uriTana4)
        Me.uriPage.Controls.Add(Me.uriTana3)
        Me.uriPage.Controls.Add(Me.uriTana2)
        Me.uriPage.Controls.Add(Me.uriTana1)
        Me.uriPage.Controls.Add(Me.Label43)
        Me.uriPage.Controls.Add(Me.Label42)
        Me.uriPage.Controls.Add(Me.Label41)
        Me.uriPage.Controls.Add(Me.Label11)
        Me.uriPage.Controls.Add(Me.uriGkei)
        Me.uriPage.Controls.Add(Me.uriGenka9)
        Me.uriPage.Controls.Add(Me.uriBikoh)
        Me.uriPage.Controls.Add(Me.uriZei)
        Me.uriPage.Controls.Add(Me.uriSkei)
        Me.uriPage.Controls.Add(Me.Label40)
        Me.uriPage.Controls.Add(Me.uriZei10)
        Me.uriPage.Controls.Add(Me.uriZei9)
        Me.uriPage.Controls.Add(Me.uriZei8)
        Me.uriPage.Controls.Add(Me.uriZei7)
        Me.uriPage.Controls.Add(Me.uriZei6)
        Me.uriPage.Controls.Add(Me.uriZei5)
        Me.uriPage.Controls.Add(Me.uriZei4)
        Me.uriPage.Controls.Add(Me.uriZei3)
        Me.uriPage.Controls.Add(Me.uriZei2)
        Me.uriPage.Controls.Add(Me.uriZei1)
        Me.uriPage.Controls.Add(Me.Label19)
        Me.uriPage.Controls.Add(Me.uriGenka10)
        Me.uriPage.Controls.Add(Me.uriGenka8)
        Me.uriPage.Controls.Add(Me.uriGenka7)
        Me.uriPage.Controls.Add(Me.uriGenka6)
        Me.uriPage.Controls.Add(Me.uriGenka5)
        Me.uriPage.Controls.Add(Me.uriGenka4)
        Me.uriPage.Controls.Add(Me.uriGenka3)
        Me.uriPage.Controls.Add(Me.uriGenka2)
        Me.uriPage.Controls.Add(Me.uriGenka1)
        Me.uriPage.Controls.Add(Me.uriKin10)
        Me.uriPage.Controls.Add(Me.uriKin9)
        Me.uriPage.Controls.Add(Me.uriKin8)
        Me.uriPage.Controls.Add(Me.uriKin7)
        Me.uriPage.Controls.Add(Me.uriKin6)
        Me.uriPage.Controls.Add(Me.uriKin5)
        Me.uriPage.Controls.Add(Me.uriKin4)
        Me.uriPage.Controls.Add(Me.uriKin3)
        Me.uriPage.Controls.Add(Me.uriKin2)
        Me.uriPage.Controls.Add(Me.Label18)
        Me.uriPage.Controls.Add(Me.uriKin1)
        Me.uriPage.Controls.Add(Me.Label17)
        Me.uriPage.Controls.Add(Me.uriTanka10)
        Me.uriPage.Controls.Add(Me.uriTanka9)
        Me.uriPage.Controls.Add(Me.uriTanka8)
        Me.uriPage.Controls.Add(Me.uriTanka7)
        Me.uriPage.Controls.Add(Me.uriTanka6)
        Me.uriPage.Controls.Add(Me.uriTanka5)
        Me.uriPage.Controls.Add(Me.uriTanka4)
        Me.uriPage.Controls.Add(Me.uriTanka3)
        Me.uriPage.Controls.Add(Me.uriTanka2)
        Me.uriPage.Controls.Add(Me.uriTanka1)
        Me.uriPage.Controls.Add(Me.Label16)
        Me.uriPage.Controls.Add(Me.uriTan10)
        Me.uriPage.Controls.Add(Me.uriTan9)
        Me.uriPage.Controls.Add(Me.uriTan8)
        Me.uriPage.Controls.Add(Me.uriTan7)
        Me.uriPage.Controls.Add(Me.uriTan6)
        Me.uriPage.Controls.Add(Me.uriTan5)
        Me.uriPage.Controls.Add(Me.uriTan4)
        Me.uriPage.Controls.Add(Me.uriTan3)
        Me.uriPage.Controls.Add(Me.uriTan2)
        Me.uriPage.Controls.Add(Me.uriTan1)
        Me.uriPage.Controls.Add(Me.Label15)
        Me.uriPage.Controls.Add(Me.uriSu10)
        Me.uriPage.Controls.Add(Me.uriSu9)
        Me.uriPage.Controls.Add(Me.uriSu8)
        Me.uriPage.Controls.Add(Me.uriSu7)
        Me.uriPage.Controls.Add(Me.uriSu6)
        Me.uriPage.Controls.Add(Me.uriSu5)
        Me.uriPage.Controls.Add(Me.uriSu4)
        Me.uriPage.Controls.Add(Me.uriSu3)
        Me.uriPage.Controls.Add(Me.uriSu2)
        Me.uriPage.Controls.Add(Me.uriSu1)
        Me.uriPage.Controls.Add(Me.Label14)
        Me.uriPage.Controls.Add(Me.Label13)
        Me.uriPage.Controls.Add(Me.uriKikaku10)
        Me.uriPage.Controls.Add(Me.uriKikaku9)
        Me.uriPage.Controls.Add(Me.uriKikaku8)
        Me.uriPage.Controls.Add(Me.uriKikaku7)
        Me.uriPage.Controls.Add(Me.uriKikaku6)
        Me.uriPage.Controls.Add(Me.uriKikaku5)
        Me.uriPage.Controls.Add(Me.uriKikaku4)
        Me.uriPage.Controls.Add(Me.uriKikaku3)
        Me.uriPage.Controls.Add(Me.uriKikaku2)
        Me.uriPage.Controls.Add(Me.uriKikaku1)
        Me.uriPage.Controls.Add(Me.Label12)
        Me.uriPage.Controls.Add(Me.uriSyName10)
        Me.uriPage.Controls.Add(Me.uriSyName9)
        Me.uriPage.Controls.Add(Me.uriSyName8)
        Me.uriPage.Controls.Add(Me.uriSyName7)
        Me.uriPage.Controls.Add(Me.uriSyName6)
        Me.uriPage.Controls.Add(Me.uriSyName5)
        Me.uriPage.Controls.Add(Me.uriSyName4)
        Me.uriPage.Controls.Add(Me.uriSyName3)
        Me.uriPage.Controls.Add(Me.uriSyName2)
        Me.uriPage.Controls.Add(Me.uriSyName1)
        Me.uriPage.Controls.Add(Me.lbUriGyo10)
        Me.uriPage.Controls.Add(Me.lbUriGyo9)
        Me.uriPage.Controls.Add(Me.lbUriGyo8)
        Me.uriPage.Controls.Add(Me.lbUriGyo7)
        Me.uriPage.Controls.Add(Me.lbUriGyo6)
        Me.uriPage.Controls.Add(Me.lbUriGyo5)
        Me.uriPage.Controls.Add(Me.lbUriGyo4)
        Me.uriPage.Controls.Add(Me.lbUriGyo3)
        Me.uriPage.Controls.Add(Me.lbUriGyo2)
        Me.uriPage.Controls.Add(Me.lbUriGyo1)
        Me.uriPage.Controls.Add(Me.Label1)
        Me.uriPage.Controls.Add(Me.uriSyCode10)
        Me.uriPage.Controls.Add(Me.uriSyCode9)
        Me.uriPage.Controls.Add(Me.uriSyCode8)
        Me.uriPage.Controls.Add(Me.uriSyCode7)
        Me.uriPage.Controls.Add(Me.uriSyCode6)
        Me.uriPage.Controls.Add(Me.uriSyCode5)
        Me.uriPage.Controls.Add(Me.uriSyCode4)
        Me.uriPage.Controls.Add(Me.uriSyCode3)
        Me.uriPage.Controls.Add(Me.uriSyCode2)
        Me.uriPage.Controls.Add(Me.uriSyCode1)
        Me.uriPage.Location = New System.Drawing.Point(4, 22)
        Me.uriPage.Name = "uriPage"
        Me.uriPage.Padding = New System.Windows.Forms.Padding(3)
        Me.uriPage.Size = New System.Drawing.Size(818, 292)
        Me.uriPage.TabIndex = 0
        Me.uriPage.Text = "売上"
        '
        'txt売上金額端数
        '
        Me.txt売上金額端数.BackColor = System.Drawing.SystemColors.Control
        Me.txt売上金額端数.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt売上金額端数.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt売上金額端数.ForeColor = System.Drawing.Color.Black
        Me.txt売上金額端数.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txt売上金額端数.Location = New System.Drawing.Point(734, 266)
        Me.txt売上金額端数.Name = "txt売上金額端数"
        Me.txt売上金額端数.ReadOnly = True
        Me.txt売上金額端数.Size = New System.Drawing.Size(71, 11)
        Me.txt売上金額端数.TabIndex = 118
        Me.txt売上金額端数.TabStop = False
        Me.txt売上金額端数.Text = "txt売上金額端数"
        Me.txt売上金額端数.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txt売上金額端数.Visible = False
        '
        'txt売上税端数
        '
        Me.txt売上税端数.BackColor = System.Drawing.SystemColors.Control
        Me.txt売上税端数.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt売上税端数.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt売上税端数.ForeColor = System.Drawing.Color.Black
        Me.txt売上税端数.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txt売上税端数.Location = New System.Drawing.Point(734, 231)
        Me.txt売上税端数.Name = "txt売上税端数"
        Me.txt売上税端数.ReadOnly = True
        Me.txt売上税端数.Size = New System.Drawing.Size(71, 11)
        Me.txt売上税端数.TabIndex = 117
        Me.txt売上税端数.TabStop = False
        Me.txt売上税端数.Text = "txt売上税端数"
        Me.txt売上税端数.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txt売上税端数.Visible = False
        '
        'txt売上税率
        '
        Me.txt売上税率.BackColor = System.Drawing.SystemColors.Control
        Me.txt売上税率.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt売上税率.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt売上税率.ForeColor = System.Drawing.Color.Navy
        Me.txt売上税率.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txt売上税率.Location = New System.Drawing.Point(735, 249)
        Me.txt売上税率.Name = "txt売上税率"
        Me.txt売上税率.ReadOnly = True
        Me.txt売上税率.Size = New System.Drawing.Size(71, 11)
        Me.txt売上税率.TabIndex = 116
        Me.txt売上税率.TabStop = False
        Me.txt売上税率.Text = "txt売上税率"
        Me.txt売上税率.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.Location = New System.Drawing.Point(755, 15)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(29, 12)
        Me.Label111.TabIndex = 115
        Me.Label111.Text = "棚番"
        Me.Label111.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'uriTana10
        '
        Me.uriTana10.BackColor = System.Drawing.SystemColors.Control
        Me.uriTana10.Location = New System.Drawing.Point(757, 209)
        Me.uriTana10.Name = "uriTana10"
        Me.uriTana10.ReadOnly = True
        Me.uriTana10.Size = New System.Drawing.Size(49, 19)
        Me.uriTana10.TabIndex = 114
        Me.uriTana10.TabStop = False
        '
        'uriTana9
        '
        Me.uriTana9.BackColor = System.Drawing.SystemColors.Control
        Me.uriTana9.Location = New System.Drawing.Point(757, 189)
        Me.uriTana9.Name = "uriTana9"
        Me.uriTana9.ReadOnly = True
        Me.uriTana9.Size = New System.Drawing.Size(49, 19)
        Me.uriTana9.TabIndex = 113
        Me.uriTana9.TabStop = False
        '
        'uriTana8
        '
        Me.uriTana8.BackColor = System.Drawing.SystemColors.Control
        Me.uriTana8.Location = New System.Drawing.Point(757, 169)
        Me.uriTana8.Name = "uriTana8"
        Me.uriTana8.ReadOnly = True
        Me.uriTana8.Size = New System.Drawing.Size(49, 19)
        Me.uriTana8.TabIndex = 112
        Me.uriTana8.TabStop = False
        '
        'uriTana7
        '
        Me.uriTana7.BackColor = System.Drawing.SystemColors.Control
        Me.uriTana7.Location = New System.Drawing.Point(757, 149)
        Me.uriTana7.Name = "uriTana7"
        Me.uriTana7.ReadOnly = True
        Me.uriTana7.Size = New System.Drawing.Size(49, 19)
        Me.uriTana7.TabIndex = 111
        Me.uriTana7.TabStop = False
        '
        'uriTana6
        '
        Me.uriTana6.BackColor = System.Drawing.SystemColors.Control
        Me.uriTana6.Location = New System.Drawing.Point(757, 129)
        Me.uriTana6.Name = "uriTana6"
        Me.uriTana6.ReadOnly = True
        Me.uriTana6.Size = New System.Drawing.Size(49, 19)
        Me.uriTana6.TabIndex = 110
        Me.uriTana6.TabStop = False
        '
        'uriTana5
        '
        Me.uriTana5.BackColor = System.Drawing.SystemColors.Control
        Me.uriTana5.Location = New System.Drawing.Point(757, 109)
        Me.uriTana5.Name = "uriTana5"
        Me.uriTana5.ReadOnly = True
        Me.uriTana5.Size = New System.Drawing.Size(49, 19)
        Me.uriTana5.TabIndex = 109
        Me.uriTana5.TabStop = False
        '
        'uriTana4
        '
        Me.uriTana4.BackColor = System.Drawing.SystemColors.Control
        Me.uriTana4.Location = New System.Drawing.Point(757, 89)
        Me.uriTana4.Name = "uriTana4"
        Me.uriTana4.ReadOnly = True
        Me.uriTana4.Size = New System.Drawing.Size(49, 19)
        Me.uriTana4.TabIndex = 108
        Me.uriTana4.TabStop = False
        '
        'uriTana3
        '
        Me.uriTana3.BackColor = System.Drawing.SystemColors.Control
        Me.uriTana3.Location = New System.Drawing.Point(757, 69)
        Me.uriTana3.Name = "uriTana3"
        Me.uriTana3.ReadOnly = True
        Me.uriTana3.Size = New System.Drawing.Size(49, 19)
        Me.uriTana3.TabIndex = 107
        Me.uriTana3.TabStop = False
        '
        'uriTana2
        '
        Me.uriTana2.BackColor = System.Drawing.SystemColors.Control
        Me.uriTana2.Location = New System.Drawing.Point(757, 49)
        Me.uriTana2.Name = "uriTana2"
        Me.uriTana2.ReadOnly = True
        Me.uriTana2.Size = New System.Drawing.Size(49, 19)
        Me.uriTana2.TabIndex = 106
        Me.uriTana2.TabStop = False
        '
        'uriTana1
        '
        Me.uriTana1.BackColor = System.Drawing.SystemColors.Control
        Me.uriTana1.Location = New System.Drawing.Point(757, 30)
        Me.uriTana1.Name = "uriTana1"
        Me.uriTana1.ReadOnly = True
        Me.uriTana1.Size = New System.Drawing.Size(49, 19)
        Me.uriTana1.TabIndex = 105
        Me.uriTana1.TabStop = False
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(626, 265)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(29, 12)
        Me.Label43.TabIndex = 104
        Me.Label43.Text = "合計"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(614, 249)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(41, 12)
        Me.Label42.TabIndex = 103
        Me.Label42.Text = "消費税"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(626, 231)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(29, 12)
        Me.Label41.TabIndex = 102
        Me.Label41.Text = "小計"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(79, 248)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(29, 12)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "備考"
        '
        'uriGkei
        '
        Me.uriGkei.BackColor = System.Drawing.SystemColors.Control
        Me.uriGkei.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.uriGkei.Location = New System.Drawing.Point(662, 267)
        Me.uriGkei.Name = "uriGkei"
        Me.uriGkei.ReadOnly = True
        Me.uriGkei.Size = New System.Drawing.Size(67, 19)
        Me.uriGkei.TabIndex = 101
        Me.uriGkei.TabStop = False
        Me.uriGkei.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriGenka9
        '
        Me.uriGenka9.BackColor = System.Drawing.SystemColors.Control
        Me.uriGenka9.Location = New System.Drawing.Point(599, 189)
        Me.uriGenka9.Name = "uriGenka9"
        Me.uriGenka9.Size = New System.Drawing.Size(62, 19)
        Me.uriGenka9.TabIndex = 85
        Me.uriGenka9.TabStop = False
        Me.uriGenka9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriBikoh
        '
        Me.uriBikoh.BackColor = System.Drawing.SystemColors.Control
        Me.uriBikoh.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.uriBikoh.Location = New System.Drawing.Point(114, 245)
        Me.uriBikoh.MaxLength = 30
        Me.uriBikoh.Name = "uriBikoh"
        Me.uriBikoh.Size = New System.Drawing.Size(322, 19)
        Me.uriBikoh.TabIndex = 65
        '
        'uriZei
        '
        Me.uriZei.BackColor = System.Drawing.SystemColors.Control
        Me.uriZei.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.uriZei.Location = New System.Drawing.Point(662, 248)
        Me.uriZei.Name = "uriZei"
        Me.uriZei.ReadOnly = True
        Me.uriZei.Size = New System.Drawing.Size(67, 19)
        Me.uriZei.TabIndex = 100
        Me.uriZei.TabStop = False
        Me.uriZei.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriSkei
        '
        Me.uriSkei.BackColor = System.Drawing.SystemColors.Control
        Me.uriSkei.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.uriSkei.Location = New System.Drawing.Point(661, 228)
        Me.uriSkei.Name = "uriSkei"
        Me.uriSkei.ReadOnly = True
        Me.uriSkei.Size = New System.Drawing.Size(67, 19)
        Me.uriSkei.TabIndex = 99
        Me.uriSkei.TabStop = False
        Me.uriSkei.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(726, 15)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(17, 12)
        Me.Label40.TabIndex = 98
        Me.Label40.Text = "税"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'uriZei10
        '
        Me.uriZei10.BackColor = System.Drawing.SystemColors.Control
        Me.uriZei10.Location = New System.Drawing.Point(728, 209)
        Me.uriZei10.Name = "uriZei10"
        Me.uriZei10.ReadOnly = True
        Me.uriZei10.Size = New System.Drawing.Size(29, 19)
        Me.uriZei10.TabIndex = 97
        Me.uriZei10.TabStop = False
        '
        'uriZei9
        '
        Me.uriZei9.BackColor = System.Drawing.SystemColors.Control
        Me.uriZei9.Location = New System.Drawing.Point(728, 189)
        Me.uriZei9.Name = "uriZei9"
        Me.uriZei9.ReadOnly = True
        Me.uriZei9.Size = New System.Drawing.Size(29, 19)
        Me.uriZei9.TabIndex = 96
        Me.uriZei9.TabStop = False
        '
        'uriZei8
        '
        Me.uriZei8.BackColor = System.Drawing.SystemColors.Control
        Me.uriZei8.Location = New System.Drawing.Point(728, 169)
        Me.uriZei8.Name = "uriZei8"
        Me.uriZei8.ReadOnly = True
        Me.uriZei8.Size = New System.Drawing.Size(29, 19)
        Me.uriZei8.TabIndex = 95
        Me.uriZei8.TabStop = False
        '
        'uriZei7
        '
        Me.uriZei7.BackColor = System.Drawing.SystemColors.Control
        Me.uriZei7.Location = New System.Drawing.Point(728, 149)
        Me.uriZei7.Name = "uriZei7"
        Me.uriZei7.ReadOnly = True
        Me.uriZei7.Size = New System.Drawing.Size(29, 19)
        Me.uriZei7.TabIndex = 94
        Me.uriZei7.TabStop = False
        '
        'uriZei6
        '
        Me.uriZei6.BackColor = System.Drawing.SystemColors.Control
        Me.uriZei6.Location = New System.Drawing.Point(728, 129)
        Me.uriZei6.Name = "uriZei6"
        Me.uriZei6.ReadOnly = True
        Me.uriZei6.Size = New System.Drawing.Size(29, 19)
        Me.uriZei6.TabIndex = 93
        Me.uriZei6.TabStop = False
        '
        'uriZei5
        '
        Me.uriZei5.BackColor = System.Drawing.SystemColors.Control
        Me.uriZei5.Location = New System.Drawing.Point(728, 109)
        Me.uriZei5.Name = "uriZei5"
        Me.uriZei5.ReadOnly = True
        Me.uriZei5.Size = New System.Drawing.Size(29, 19)
        Me.uriZei5.TabIndex = 92
        Me.uriZei5.TabStop = False
        '
        'uriZei4
        '
        Me.uriZei4.BackColor = System.Drawing.SystemColors.Control
        Me.uriZei4.Location = New System.Drawing.Point(728, 89)
        Me.uriZei4.Name = "uriZei4"
        Me.uriZei4.ReadOnly = True
        Me.uriZei4.Size = New System.Drawing.Size(29, 19)
        Me.uriZei4.TabIndex = 91
        Me.uriZei4.TabStop = False
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
        Me.InitializeComponentPart6()
    End Sub

End Class
