Partial Class trnInvoiceJournal
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(trnInvoiceJournal))
        Dim Style1 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style2 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style3 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style4 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style5 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style6 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style7 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style8 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style9 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style10 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style11 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style12 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style13 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style14 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style15 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style16 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style17 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style18 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style19 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style20 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style21 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style22 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style23 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style24 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style25 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style26 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style27 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style28 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style29 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style30 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style31 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style32 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style33 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style34 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style35 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style36 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style37 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style38 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style39 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style40 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style41 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style42 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style43 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style44 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style45 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style46 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style47 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style48 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style49 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style50 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style51 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style52 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style53 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style54 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style55 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style56 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style57 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style58 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style59 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style60 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style61 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style62 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style63 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style64 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style65 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style66 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style67 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style68 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style69 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style70 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style71 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style72 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style73 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style74 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style75 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style76 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style77 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style78 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style79 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style80 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style81 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style82 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style83 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style84 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style85 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style86 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style87 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style88 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style89 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style90 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style91 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style92 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style93 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style94 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style95 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style96 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style97 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style98 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style99 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style100 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style101 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style102 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style103 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style104 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style105 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style106 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style107 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style108 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style109 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style110 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style111 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style112 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style113 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style114 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style115 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style116 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style117 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style118 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style119 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style120 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style121 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style122 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style123 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style124 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style125 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style126 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style127 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style128 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style129 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style130 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style131 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style132 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style133 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style134 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style135 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style136 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style137 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style138 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style139 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style140 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style141 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style142 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style143 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style144 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style145 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style146 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style147 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style148 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style149 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style150 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style151 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style152 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style153 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style154 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style155 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style156 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style157 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style158 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style159 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style160 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style161 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style162 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style163 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style164 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style165 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style166 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style167 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style168 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style169 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style170 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style171 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style172 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style173 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style174 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style175 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style176 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style177 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style178 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style179 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style180 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style181 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style182 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style183 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style184 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style185 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style186 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style187 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style188 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style189 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style190 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style191 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style192 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style193 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style194 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style195 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style196 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style197 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style198 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style199 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style200 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style201 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style202 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style203 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style204 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style205 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style206 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style207 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style208 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style209 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style210 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style211 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style212 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style213 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style214 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style215 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style216 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style217 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style218 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style219 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style220 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style221 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style222 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style223 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style224 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style225 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style226 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style227 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style228 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style229 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style230 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtijVATTotal = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.chkUpdateItem = New System.Windows.Forms.CheckBox()
        Me.txtStampCoinNewRate = New System.Windows.Forms.TextBox()
        Me.lblStampCoinNewRate = New System.Windows.Forms.Label()
        Me.txtStampCoinQty = New System.Windows.Forms.TextBox()
        Me.lblStampCoinQty = New System.Windows.Forms.Label()
        Me.txtijVATNo = New System.Windows.Forms.TextBox()
        Me.txtijReceiptDate = New C1.Win.C1Input.C1DateEdit()
        Me.lblReceivedDate = New System.Windows.Forms.Label()
        Me.txtijReceiptNo = New System.Windows.Forms.TextBox()
        Me.lblReceiveNo = New System.Windows.Forms.Label()
        Me.ddlInvoiceJurnal = New C1.Win.C1List.C1Combo()
        Me.txtijServiceTotal = New System.Windows.Forms.TextBox()
        Me.lblijBillAmount = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.lblOthRegn = New System.Windows.Forms.Label()
        Me.txtijOtherTaxRegnNo = New System.Windows.Forms.TextBox()
        Me.TxtTotalTaxes = New System.Windows.Forms.TextBox()
        Me.lblhAccTotalTax = New System.Windows.Forms.Label()
        Me.txtijOtherTaxTotal = New System.Windows.Forms.TextBox()
        Me.lblhAccOtherTaxes = New System.Windows.Forms.Label()
        Me.lblijServiceTotal = New System.Windows.Forms.Label()
        Me.txtijCustomTotal = New System.Windows.Forms.TextBox()
        Me.txtijTrnIDDate = New C1.Win.C1Input.C1DateEdit()
        Me.txtijTrnIDNo = New System.Windows.Forms.TextBox()
        Me.lblijCustomTotal = New System.Windows.Forms.Label()
        Me.txtijPayableAmount = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txtijDeductionAmount = New System.Windows.Forms.TextBox()
        Me.txtPassedDate = New C1.Win.C1Input.C1DateEdit()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ddlijPartyName = New C1.Win.C1List.C1Combo()
        Me.txtijBilllDescription = New System.Windows.Forms.TextBox()
        Me.txtijPassedBy = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtijPreparedBy = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtijCheckedBy = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtijDebitAmount = New System.Windows.Forms.TextBox()
        Me.lblijVATNo = New System.Windows.Forms.Label()
        Me.txtijServiceNo = New System.Windows.Forms.TextBox()
        Me.lblijServiceNo = New System.Windows.Forms.Label()
        Me.txtijCustomRegnNo = New System.Windows.Forms.TextBox()
        Me.lblijCustomRegnNo = New System.Windows.Forms.Label()
        Me.txtijDocNo = New System.Windows.Forms.TextBox()
        Me.txtijPartyBillDate = New C1.Win.C1Input.C1DateEdit()
        Me.ddlijPartyCode = New C1.Win.C1List.C1Combo()
        Me.txtijBillAmount = New System.Windows.Forms.TextBox()
        Me.txtijDate = New C1.Win.C1Input.C1DateEdit()
        Me.ddlijType = New C1.Win.C1List.C1Combo()
        Me.lblPartyCodeName = New System.Windows.Forms.Label()
        Me.txtijPartyBillNo = New System.Windows.Forms.TextBox()
        Me.lblijBillNo = New System.Windows.Forms.Label()
        Me.lblijBillGeneralDescription = New System.Windows.Forms.Label()
        Me.lbijlBillDate = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.BodySTaxStatus = New C1.Win.C1TrueDBGrid.C1TrueDBDropdown()
        Me.TDDCountryDet = New C1.Win.C1TrueDBGrid.C1TrueDBDropdown()
        Me.TDDCoinStamp = New C1.Win.C1TrueDBGrid.C1TrueDBDropdown()
        Me.BodyDDCostCode = New C1.Win.C1TrueDBGrid.C1TrueDBDropdown()
        Me.BodyDDCostName = New C1.Win.C1TrueDBGrid.C1TrueDBDropdown()
        Me.TDDCurrencyDet = New C1.Win.C1TrueDBGrid.C1TrueDBDropdown()
        Me.TDDItemNameDet = New C1.Win.C1TrueDBGrid.C1TrueDBDropdown()
        Me.TDDItemCodeDet = New C1.Win.C1TrueDBGrid.C1TrueDBDropdown()
        Me.TrueDBGridItemDetail = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
        Me.TDDSaleType = New C1.Win.C1TrueDBGrid.C1TrueDBDropdown()
        Me.TDDSaleTypeDedn = New C1.Win.C1TrueDBGrid.C1TrueDBDropdown()
        Me.TxtOtherCharges = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtNetAmount = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtRoundOff = New System.Windows.Forms.TextBox()
        Me.TxtDiscount = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.BodyUnit = New C1.Win.C1TrueDBGrid.C1TrueDBDropdown()
        Me.BodyItemName = New C1.Win.C1TrueDBGrid.C1TrueDBDropdown()
        Me.BodyItemCode = New C1.Win.C1TrueDBGrid.C1TrueDBDropdown()
        Me.BodyDCode = New C1.Win.C1TrueDBGrid.C1TrueDBDropdown()
        Me.BodySlCode = New C1.Win.C1TrueDBGrid.C1TrueDBDropdown()
        Me.BodyLCode = New C1.Win.C1TrueDBGrid.C1TrueDBDropdown()
        Me.BodyDetail = New C1.Win.C1TrueDBGrid.C1TrueDBDropdown()
        Me.BodySubLedger = New C1.Win.C1TrueDBGrid.C1TrueDBDropdown()
        Me.BodyLedger = New C1.Win.C1TrueDBGrid.C1TrueDBDropdown()
        Me.txtTotalAmount = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.TrueDBGridBody = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
        Me.lblTypeDate = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblOrderDate = New System.Windows.Forms.Label()
        Me.ddlijOrderNo = New C1.Win.C1List.C1Combo()
        Me.txtijOrderDate = New C1.Win.C1Input.C1DateEdit()
        Me.lblijOrderNo = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtijExciseTotal = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtijIDDate = New C1.Win.C1Input.C1DateEdit()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lblVoucherType = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblijVATTotal = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.txtijDateOld = New C1.Win.C1Input.C1DateEdit()
        Me.txtCheckedDate = New C1.Win.C1Input.C1DateEdit()
        Me.cmdRefresh = New System.Windows.Forms.Button()
        Me.cmdReturn = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdLocate = New System.Windows.Forms.Button()
        Me.TDDPrint = New C1.Win.C1TrueDBGrid.C1TrueDBDropdown()
        Me.TDDExcise = New C1.Win.C1TrueDBGrid.C1TrueDBDropdown()
        Me.TDDCSTVAT = New C1.Win.C1TrueDBGrid.C1TrueDBDropdown()
        Me.TDDItemName = New C1.Win.C1TrueDBGrid.C1TrueDBDropdown()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        CType(Me.txtijReceiptDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ddlInvoiceJurnal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtijTrnIDDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPassedDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ddlijPartyName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtijPartyBillDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ddlijPartyCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtijDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ddlijType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.BodySTaxStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TDDCountryDet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TDDCoinStamp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BodyDDCostCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BodyDDCostName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TDDCurrencyDet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TDDItemNameDet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TDDItemCodeDet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrueDBGridItemDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TDDSaleType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TDDSaleTypeDedn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BodyUnit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BodyItemName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BodyItemCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BodyDCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BodySlCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BodyLCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BodyDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BodySubLedger, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BodyLedger, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrueDBGridBody, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ddlijOrderNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtijOrderDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtijIDDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        CType(Me.txtijDateOld, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCheckedDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TDDPrint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TDDExcise, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TDDCSTVAT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TDDItemName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.LightSkyBlue
        Me.Panel1.Controls.Add(Me.txtijVATTotal)
        Me.Panel1.Controls.Add(Me.TextBox2)
        Me.Panel1.Controls.Add(Me.chkUpdateItem)
        Me.Panel1.Controls.Add(Me.txtStampCoinNewRate)
        Me.Panel1.Controls.Add(Me.lblStampCoinNewRate)
        Me.Panel1.Controls.Add(Me.txtStampCoinQty)
        Me.Panel1.Controls.Add(Me.lblStampCoinQty)
        Me.Panel1.Controls.Add(Me.txtijVATNo)
        Me.Panel1.Controls.Add(Me.txtijReceiptDate)
        Me.Panel1.Controls.Add(Me.lblReceivedDate)
        Me.Panel1.Controls.Add(Me.txtijReceiptNo)
        Me.Panel1.Controls.Add(Me.lblReceiveNo)
        Me.Panel1.Controls.Add(Me.ddlInvoiceJurnal)
        Me.Panel1.Controls.Add(Me.txtijServiceTotal)
        Me.Panel1.Controls.Add(Me.lblijBillAmount)
        Me.Panel1.Controls.Add(Me.Label40)
        Me.Panel1.Controls.Add(Me.lblOthRegn)
        Me.Panel1.Controls.Add(Me.txtijOtherTaxRegnNo)
        Me.Panel1.Controls.Add(Me.TxtTotalTaxes)
        Me.Panel1.Controls.Add(Me.lblhAccTotalTax)
        Me.Panel1.Controls.Add(Me.txtijOtherTaxTotal)
        Me.Panel1.Controls.Add(Me.lblhAccOtherTaxes)
        Me.Panel1.Controls.Add(Me.lblijServiceTotal)
        Me.Panel1.Controls.Add(Me.txtijCustomTotal)
        Me.Panel1.Controls.Add(Me.txtijTrnIDDate)
        Me.Panel1.Controls.Add(Me.txtijTrnIDNo)
        Me.Panel1.Controls.Add(Me.lblijCustomTotal)
        Me.Panel1.Controls.Add(Me.txtijPayableAmount)
        Me.Panel1.Controls.Add(Me.Label39)
        Me.Panel1.Controls.Add(Me.txtijDeductionAmount)
        Me.Panel1.Controls.Add(Me.txtPassedDate)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.ddlijPartyName)
        Me.Panel1.Controls.Add(Me.txtijBilllDescription)
        Me.Panel1.Controls.Add(Me.txtijPassedBy)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.txtijPreparedBy)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.txtijCheckedBy)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.Controls.Add(Me.txtijDebitAmount)
        Me.Panel1.Controls.Add(Me.lblijVATNo)
        Me.Panel1.Controls.Add(Me.txtijServiceNo)
        Me.Panel1.Controls.Add(Me.lblijServiceNo)
        Me.Panel1.Controls.Add(Me.txtijCustomRegnNo)
        Me.Panel1.Controls.Add(Me.lblijCustomRegnNo)
        Me.Panel1.Controls.Add(Me.txtijDocNo)
        Me.Panel1.Controls.Add(Me.txtijPartyBillDate)
        Me.Panel1.Controls.Add(Me.ddlijPartyCode)
        Me.Panel1.Controls.Add(Me.txtijBillAmount)
        Me.Panel1.Controls.Add(Me.txtijDate)
        Me.Panel1.Controls.Add(Me.ddlijType)
        Me.Panel1.Controls.Add(Me.lblPartyCodeName)
        Me.Panel1.Controls.Add(Me.txtijPartyBillNo)
        Me.Panel1.Controls.Add(Me.lblijBillNo)
        Me.Panel1.Controls.Add(Me.lblijBillGeneralDescription)
        Me.Panel1.Controls.Add(Me.lbijlBillDate)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.lblTypeDate)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.lblOrderDate)
        Me.Panel1.Controls.Add(Me.ddlijOrderNo)
        Me.Panel1.Controls.Add(Me.txtijOrderDate)
        Me.Panel1.Controls.Add(Me.lblijOrderNo)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.txtijExciseTotal)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.txtijIDDate)
        Me.Panel1.Controls.Add(Me.Label19)
        Me.Panel1.Controls.Add(Me.lblVoucherType)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.TextBox1)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.lblijVATTotal)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1013, 677)
        Me.Panel1.TabIndex = 200
        '
        'txtijVATTotal
        '
        Me.txtijVATTotal.BackColor = System.Drawing.SystemColors.Window
        Me.txtijVATTotal.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtijVATTotal.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtijVATTotal.Location = New System.Drawing.Point(875, 83)
        Me.txtijVATTotal.Name = "txtijVATTotal"
        Me.txtijVATTotal.Size = New System.Drawing.Size(127, 21)
        Me.txtijVATTotal.TabIndex = 11
        Me.txtijVATTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox2
        '
        Me.TextBox2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox2.Enabled = False
        Me.TextBox2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(630, 103)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(130, 21)
        Me.TextBox2.TabIndex = 479
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkUpdateItem
        '
        Me.chkUpdateItem.BackColor = System.Drawing.Color.AntiqueWhite
        Me.chkUpdateItem.Location = New System.Drawing.Point(920, 164)
        Me.chkUpdateItem.Name = "chkUpdateItem"
        Me.chkUpdateItem.Size = New System.Drawing.Size(82, 20)
        Me.chkUpdateItem.TabIndex = 475
        Me.chkUpdateItem.Text = "Update Qty"
        Me.chkUpdateItem.UseVisualStyleBackColor = False
        '
        'txtStampCoinNewRate
        '
        Me.txtStampCoinNewRate.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtStampCoinNewRate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStampCoinNewRate.Location = New System.Drawing.Point(844, 163)
        Me.txtStampCoinNewRate.Name = "txtStampCoinNewRate"
        Me.txtStampCoinNewRate.Size = New System.Drawing.Size(76, 21)
        Me.txtStampCoinNewRate.TabIndex = 1126
        '
        'lblStampCoinNewRate
        '
        Me.lblStampCoinNewRate.BackColor = System.Drawing.Color.AntiqueWhite
        Me.lblStampCoinNewRate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblStampCoinNewRate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStampCoinNewRate.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblStampCoinNewRate.Location = New System.Drawing.Point(772, 163)
        Me.lblStampCoinNewRate.Name = "lblStampCoinNewRate"
        Me.lblStampCoinNewRate.Size = New System.Drawing.Size(72, 20)
        Me.lblStampCoinNewRate.TabIndex = 474
        Me.lblStampCoinNewRate.Text = "New Rate"
        '
        'txtStampCoinQty
        '
        Me.txtStampCoinQty.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtStampCoinQty.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStampCoinQty.Location = New System.Drawing.Point(716, 163)
        Me.txtStampCoinQty.Name = "txtStampCoinQty"
        Me.txtStampCoinQty.Size = New System.Drawing.Size(56, 21)
        Me.txtStampCoinQty.TabIndex = 1111
        '
        'lblStampCoinQty
        '
        Me.lblStampCoinQty.BackColor = System.Drawing.Color.AntiqueWhite
        Me.lblStampCoinQty.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblStampCoinQty.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStampCoinQty.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblStampCoinQty.Location = New System.Drawing.Point(630, 163)
        Me.lblStampCoinQty.Name = "lblStampCoinQty"
        Me.lblStampCoinQty.Size = New System.Drawing.Size(86, 20)
        Me.lblStampCoinQty.TabIndex = 472
        Me.lblStampCoinQty.Text = "Available Qty"
        '
        'txtijVATNo
        '
        Me.txtijVATNo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtijVATNo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtijVATNo.Location = New System.Drawing.Point(630, 83)
        Me.txtijVATNo.Name = "txtijVATNo"
        Me.txtijVATNo.Size = New System.Drawing.Size(195, 21)
        Me.txtijVATNo.TabIndex = 10
        '
        'txtijReceiptDate
        '
        Me.txtijReceiptDate.AllowSpinLoop = False
        Me.txtijReceiptDate.Calendar.DayNameLength = 1
        CType(Me.txtijReceiptDate, C1.Win.C1Input.C1TextBox).DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        CType(Me.txtijReceiptDate, C1.Win.C1Input.C1TextBox).DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        CType(Me.txtijReceiptDate, C1.Win.C1Input.C1TextBox).EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        CType(Me.txtijReceiptDate, C1.Win.C1Input.C1TextBox).EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.txtijReceiptDate.Enabled = False
        Me.txtijReceiptDate.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtijReceiptDate.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.txtijReceiptDate.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.txtijReceiptDate.ImageTransparentColor = System.Drawing.Color.Empty
        Me.txtijReceiptDate.Location = New System.Drawing.Point(504, 163)
        Me.txtijReceiptDate.Name = "txtijReceiptDate"
        Me.txtijReceiptDate.Size = New System.Drawing.Size(129, 21)
        Me.txtijReceiptDate.TabIndex = 24
        CType(Me.txtijReceiptDate, C1.Win.C1Input.C1TextBox).Tag = Nothing
        '
        'lblReceivedDate
        '
        Me.lblReceivedDate.BackColor = System.Drawing.Color.AntiqueWhite
        Me.lblReceivedDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblReceivedDate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReceivedDate.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblReceivedDate.Location = New System.Drawing.Point(419, 163)
        Me.lblReceivedDate.Name = "lblReceivedDate"
        Me.lblReceivedDate.Size = New System.Drawing.Size(85, 20)
        Me.lblReceivedDate.TabIndex = 470
        Me.lblReceivedDate.Text = "Receive Date"
        '
        'txtijReceiptNo
        '
        Me.txtijReceiptNo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtijReceiptNo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtijReceiptNo.Location = New System.Drawing.Point(150, 163)
        Me.txtijReceiptNo.Name = "txtijReceiptNo"
        Me.txtijReceiptNo.Size = New System.Drawing.Size(270, 21)
        Me.txtijReceiptNo.TabIndex = 23
        '
        'lblReceiveNo
        '
        Me.lblReceiveNo.BackColor = System.Drawing.Color.AntiqueWhite
        Me.lblReceiveNo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblReceiveNo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReceiveNo.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblReceiveNo.Location = New System.Drawing.Point(10, 163)
        Me.lblReceiveNo.Name = "lblReceiveNo"
        Me.lblReceiveNo.Size = New System.Drawing.Size(140, 20)
        Me.lblReceiveNo.TabIndex = 469
        Me.lblReceiveNo.Text = "Tracking No"
        '
        'ddlInvoiceJurnal
        '
        Me.ddlInvoiceJurnal.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.ddlInvoiceJurnal.Caption = ""
        Me.ddlInvoiceJurnal.CaptionHeight = 17
        Me.ddlInvoiceJurnal.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ddlInvoiceJurnal.ColumnCaptionHeight = 17
        Me.ddlInvoiceJurnal.ColumnFooterHeight = 17
        Me.ddlInvoiceJurnal.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.ddlInvoiceJurnal.EditorBackColor = System.Drawing.SystemColors.Window
        Me.ddlInvoiceJurnal.EditorFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ddlInvoiceJurnal.EditorForeColor = System.Drawing.SystemColors.WindowText
        Me.ddlInvoiceJurnal.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ddlInvoiceJurnal.Images.Add(CType(resources.GetObject("ddlInvoiceJurnal.Images"), System.Drawing.Image))
        Me.ddlInvoiceJurnal.ItemHeight = 15
        Me.ddlInvoiceJurnal.Location = New System.Drawing.Point(10, 4)
        Me.ddlInvoiceJurnal.MatchEntryTimeout = CType(2000, Long)
        Me.ddlInvoiceJurnal.MaxDropDownItems = CType(5, Short)
        Me.ddlInvoiceJurnal.MaxLength = 32767
        Me.ddlInvoiceJurnal.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.ddlInvoiceJurnal.Name = "ddlInvoiceJurnal"
        Me.ddlInvoiceJurnal.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.ddlInvoiceJurnal.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.ddlInvoiceJurnal.Size = New System.Drawing.Size(992, 21)
        Me.ddlInvoiceJurnal.TabIndex = 0
        Me.ddlInvoiceJurnal.Visible = False
        Me.ddlInvoiceJurnal.PropBag = resources.GetString("ddlInvoiceJurnal.PropBag")
        '
        'txtijServiceTotal
        '
        Me.txtijServiceTotal.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtijServiceTotal.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtijServiceTotal.Location = New System.Drawing.Point(419, 103)
        Me.txtijServiceTotal.Name = "txtijServiceTotal"
        Me.txtijServiceTotal.Size = New System.Drawing.Size(133, 21)
        Me.txtijServiceTotal.TabIndex = 13
        Me.txtijServiceTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblijBillAmount
        '
        Me.lblijBillAmount.BackColor = System.Drawing.Color.AntiqueWhite
        Me.lblijBillAmount.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblijBillAmount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblijBillAmount.Location = New System.Drawing.Point(759, 103)
        Me.lblijBillAmount.Name = "lblijBillAmount"
        Me.lblijBillAmount.Size = New System.Drawing.Size(117, 20)
        Me.lblijBillAmount.TabIndex = 244
        Me.lblijBillAmount.Text = "Bill Amount"
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.Color.AntiqueWhite
        Me.Label40.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label40.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label40.Location = New System.Drawing.Point(759, 143)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(117, 21)
        Me.Label40.TabIndex = 441
        Me.Label40.Text = "Payable Amount"
        '
        'lblOthRegn
        '
        Me.lblOthRegn.BackColor = System.Drawing.Color.AntiqueWhite
        Me.lblOthRegn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOthRegn.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOthRegn.Location = New System.Drawing.Point(10, 143)
        Me.lblOthRegn.Name = "lblOthRegn"
        Me.lblOthRegn.Size = New System.Drawing.Size(140, 20)
        Me.lblOthRegn.TabIndex = 465
        Me.lblOthRegn.Text = "GST No"
        '
        'txtijOtherTaxRegnNo
        '
        Me.txtijOtherTaxRegnNo.BackColor = System.Drawing.SystemColors.Window
        Me.txtijOtherTaxRegnNo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtijOtherTaxRegnNo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtijOtherTaxRegnNo.Location = New System.Drawing.Point(150, 143)
        Me.txtijOtherTaxRegnNo.Name = "txtijOtherTaxRegnNo"
        Me.txtijOtherTaxRegnNo.Size = New System.Drawing.Size(158, 21)
        Me.txtijOtherTaxRegnNo.TabIndex = 19
        '
        'TxtTotalTaxes
        '
        Me.TxtTotalTaxes.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtTotalTaxes.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotalTaxes.Location = New System.Drawing.Point(630, 143)
        Me.TxtTotalTaxes.Name = "TxtTotalTaxes"
        Me.TxtTotalTaxes.Size = New System.Drawing.Size(130, 21)
        Me.TxtTotalTaxes.TabIndex = 14
        Me.TxtTotalTaxes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblhAccTotalTax
        '
        Me.lblhAccTotalTax.BackColor = System.Drawing.Color.AntiqueWhite
        Me.lblhAccTotalTax.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblhAccTotalTax.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblhAccTotalTax.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblhAccTotalTax.Location = New System.Drawing.Point(551, 143)
        Me.lblhAccTotalTax.Name = "lblhAccTotalTax"
        Me.lblhAccTotalTax.Size = New System.Drawing.Size(81, 20)
        Me.lblhAccTotalTax.TabIndex = 463
        Me.lblhAccTotalTax.Text = "Total Taxes"
        '
        'txtijOtherTaxTotal
        '
        Me.txtijOtherTaxTotal.BackColor = System.Drawing.SystemColors.Window
        Me.txtijOtherTaxTotal.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtijOtherTaxTotal.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtijOtherTaxTotal.Location = New System.Drawing.Point(419, 143)
        Me.txtijOtherTaxTotal.Name = "txtijOtherTaxTotal"
        Me.txtijOtherTaxTotal.Size = New System.Drawing.Size(133, 21)
        Me.txtijOtherTaxTotal.TabIndex = 20
        Me.txtijOtherTaxTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblhAccOtherTaxes
        '
        Me.lblhAccOtherTaxes.BackColor = System.Drawing.Color.AntiqueWhite
        Me.lblhAccOtherTaxes.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblhAccOtherTaxes.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblhAccOtherTaxes.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblhAccOtherTaxes.Location = New System.Drawing.Point(307, 143)
        Me.lblhAccOtherTaxes.Name = "lblhAccOtherTaxes"
        Me.lblhAccOtherTaxes.Size = New System.Drawing.Size(112, 20)
        Me.lblhAccOtherTaxes.TabIndex = 461
        Me.lblhAccOtherTaxes.Text = "GST"
        '
        'lblijServiceTotal
        '
        Me.lblijServiceTotal.BackColor = System.Drawing.Color.AntiqueWhite
        Me.lblijServiceTotal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblijServiceTotal.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblijServiceTotal.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblijServiceTotal.Location = New System.Drawing.Point(307, 103)
        Me.lblijServiceTotal.Name = "lblijServiceTotal"
        Me.lblijServiceTotal.Size = New System.Drawing.Size(112, 20)
        Me.lblijServiceTotal.TabIndex = 460
        Me.lblijServiceTotal.Text = "SGST"
        '
        'txtijCustomTotal
        '
        Me.txtijCustomTotal.BackColor = System.Drawing.SystemColors.Window
        Me.txtijCustomTotal.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtijCustomTotal.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtijCustomTotal.Location = New System.Drawing.Point(419, 123)
        Me.txtijCustomTotal.Name = "txtijCustomTotal"
        Me.txtijCustomTotal.Size = New System.Drawing.Size(133, 21)
        Me.txtijCustomTotal.TabIndex = 17
        Me.txtijCustomTotal.Tag = ""
        Me.txtijCustomTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtijTrnIDDate
        '
        Me.txtijTrnIDDate.AllowSpinLoop = False
        Me.txtijTrnIDDate.Calendar.DayNameLength = 1
        CType(Me.txtijTrnIDDate, C1.Win.C1Input.C1TextBox).DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        CType(Me.txtijTrnIDDate, C1.Win.C1Input.C1TextBox).DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        CType(Me.txtijTrnIDDate, C1.Win.C1Input.C1TextBox).EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        CType(Me.txtijTrnIDDate, C1.Win.C1Input.C1TextBox).EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.txtijTrnIDDate.Enabled = False
        Me.txtijTrnIDDate.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.txtijTrnIDDate.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.txtijTrnIDDate.ImageTransparentColor = System.Drawing.Color.Empty
        Me.txtijTrnIDDate.Location = New System.Drawing.Point(59, 2)
        Me.txtijTrnIDDate.Name = "txtijTrnIDDate"
        Me.txtijTrnIDDate.Size = New System.Drawing.Size(53, 18)
        Me.txtijTrnIDDate.TabIndex = 453
        CType(Me.txtijTrnIDDate, C1.Win.C1Input.C1TextBox).Tag = Nothing
        Me.txtijTrnIDDate.Visible = False
        '
        'txtijTrnIDNo
        '
        Me.txtijTrnIDNo.BackColor = System.Drawing.SystemColors.Window
        Me.txtijTrnIDNo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtijTrnIDNo.Enabled = False
        Me.txtijTrnIDNo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtijTrnIDNo.Location = New System.Drawing.Point(38, 0)
        Me.txtijTrnIDNo.Name = "txtijTrnIDNo"
        Me.txtijTrnIDNo.Size = New System.Drawing.Size(18, 21)
        Me.txtijTrnIDNo.TabIndex = 452
        Me.txtijTrnIDNo.Visible = False
        '
        'lblijCustomTotal
        '
        Me.lblijCustomTotal.BackColor = System.Drawing.Color.AntiqueWhite
        Me.lblijCustomTotal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblijCustomTotal.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblijCustomTotal.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblijCustomTotal.Location = New System.Drawing.Point(307, 123)
        Me.lblijCustomTotal.Name = "lblijCustomTotal"
        Me.lblijCustomTotal.Size = New System.Drawing.Size(112, 20)
        Me.lblijCustomTotal.TabIndex = 458
        Me.lblijCustomTotal.Text = "IGST"
        '
        'txtijPayableAmount
        '
        Me.txtijPayableAmount.BackColor = System.Drawing.SystemColors.Window
        Me.txtijPayableAmount.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtijPayableAmount.Enabled = False
        Me.txtijPayableAmount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtijPayableAmount.Location = New System.Drawing.Point(875, 143)
        Me.txtijPayableAmount.Name = "txtijPayableAmount"
        Me.txtijPayableAmount.Size = New System.Drawing.Size(127, 21)
        Me.txtijPayableAmount.TabIndex = 22
        Me.txtijPayableAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.AntiqueWhite
        Me.Label39.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label39.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label39.Location = New System.Drawing.Point(759, 123)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(117, 21)
        Me.Label39.TabIndex = 439
        '
        'txtijDeductionAmount
        '
        Me.txtijDeductionAmount.BackColor = System.Drawing.SystemColors.Window
        Me.txtijDeductionAmount.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtijDeductionAmount.Enabled = False
        Me.txtijDeductionAmount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtijDeductionAmount.Location = New System.Drawing.Point(875, 123)
        Me.txtijDeductionAmount.Name = "txtijDeductionAmount"
        Me.txtijDeductionAmount.Size = New System.Drawing.Size(127, 21)
        Me.txtijDeductionAmount.TabIndex = 18
        Me.txtijDeductionAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPassedDate
        '
        Me.txtPassedDate.AllowSpinLoop = False
        Me.txtPassedDate.Calendar.DayNameLength = 1
        CType(Me.txtPassedDate, C1.Win.C1Input.C1TextBox).DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        CType(Me.txtPassedDate, C1.Win.C1Input.C1TextBox).DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        CType(Me.txtPassedDate, C1.Win.C1Input.C1TextBox).EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        CType(Me.txtPassedDate, C1.Win.C1Input.C1TextBox).EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.txtPassedDate.Enabled = False
        Me.txtPassedDate.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.txtPassedDate.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.txtPassedDate.ImageTransparentColor = System.Drawing.Color.Empty
        Me.txtPassedDate.Location = New System.Drawing.Point(757, 655)
        Me.txtPassedDate.Name = "txtPassedDate"
        Me.txtPassedDate.Size = New System.Drawing.Size(101, 18)
        Me.txtPassedDate.TabIndex = 437
        CType(Me.txtPassedDate, C1.Win.C1Input.C1TextBox).Tag = Nothing
        Me.txtPassedDate.Visible = False
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.AntiqueWhite
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label12.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label12.Location = New System.Drawing.Point(668, 655)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(90, 20)
        Me.Label12.TabIndex = 436
        Me.Label12.Text = "Passed Date"
        Me.Label12.Visible = False
        '
        'ddlijPartyName
        '
        Me.ddlijPartyName.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.ddlijPartyName.AutoCompletion = True
        Me.ddlijPartyName.AutoDropDown = True
        Me.ddlijPartyName.AutoSelect = True
        Me.ddlijPartyName.Caption = ""
        Me.ddlijPartyName.CaptionHeight = 17
        Me.ddlijPartyName.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ddlijPartyName.ColumnCaptionHeight = 17
        Me.ddlijPartyName.ColumnFooterHeight = 17
        Me.ddlijPartyName.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.ddlijPartyName.EditorBackColor = System.Drawing.SystemColors.Window
        Me.ddlijPartyName.EditorFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ddlijPartyName.EditorForeColor = System.Drawing.SystemColors.WindowText
        Me.ddlijPartyName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ddlijPartyName.Images.Add(CType(resources.GetObject("ddlijPartyName.Images"), System.Drawing.Image))
        Me.ddlijPartyName.ItemHeight = 15
        Me.ddlijPartyName.Location = New System.Drawing.Point(576, 43)
        Me.ddlijPartyName.MatchEntryTimeout = CType(2000, Long)
        Me.ddlijPartyName.MaxDropDownItems = CType(5, Short)
        Me.ddlijPartyName.MaxLength = 32767
        Me.ddlijPartyName.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.ddlijPartyName.Name = "ddlijPartyName"
        Me.ddlijPartyName.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.ddlijPartyName.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.ddlijPartyName.Size = New System.Drawing.Size(426, 21)
        Me.ddlijPartyName.TabIndex = 6
        Me.ddlijPartyName.PropBag = resources.GetString("ddlijPartyName.PropBag")
        '
        'txtijBilllDescription
        '
        Me.txtijBilllDescription.BackColor = System.Drawing.SystemColors.Window
        Me.txtijBilllDescription.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtijBilllDescription.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtijBilllDescription.Location = New System.Drawing.Point(150, 63)
        Me.txtijBilllDescription.Name = "txtijBilllDescription"
        Me.txtijBilllDescription.Size = New System.Drawing.Size(852, 21)
        Me.txtijBilllDescription.TabIndex = 7
        Me.txtijBilllDescription.Tag = ""
        '
        'txtijPassedBy
        '
        Me.txtijPassedBy.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtijPassedBy.Enabled = False
        Me.txtijPassedBy.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtijPassedBy.Location = New System.Drawing.Point(513, 655)
        Me.txtijPassedBy.Name = "txtijPassedBy"
        Me.txtijPassedBy.Size = New System.Drawing.Size(156, 21)
        Me.txtijPassedBy.TabIndex = 278
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.AntiqueWhite
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label15.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label15.Location = New System.Drawing.Point(445, 655)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(68, 20)
        Me.Label15.TabIndex = 281
        Me.Label15.Text = "Passed By"
        '
        'txtijPreparedBy
        '
        Me.txtijPreparedBy.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtijPreparedBy.Enabled = False
        Me.txtijPreparedBy.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtijPreparedBy.Location = New System.Drawing.Point(91, 655)
        Me.txtijPreparedBy.Name = "txtijPreparedBy"
        Me.txtijPreparedBy.Size = New System.Drawing.Size(155, 21)
        Me.txtijPreparedBy.TabIndex = 276
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.AntiqueWhite
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label16.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label16.Location = New System.Drawing.Point(10, 655)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(81, 20)
        Me.Label16.TabIndex = 280
        Me.Label16.Text = "Prepared By"
        '
        'txtijCheckedBy
        '
        Me.txtijCheckedBy.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtijCheckedBy.Enabled = False
        Me.txtijCheckedBy.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtijCheckedBy.Location = New System.Drawing.Point(326, 655)
        Me.txtijCheckedBy.Name = "txtijCheckedBy"
        Me.txtijCheckedBy.Size = New System.Drawing.Size(122, 21)
        Me.txtijCheckedBy.TabIndex = 277
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.AntiqueWhite
        Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label17.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label17.Location = New System.Drawing.Point(245, 655)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(81, 20)
        Me.Label17.TabIndex = 279
        Me.Label17.Text = "Checked By"
        '
        'txtijDebitAmount
        '
        Me.txtijDebitAmount.BackColor = System.Drawing.SystemColors.Window
        Me.txtijDebitAmount.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtijDebitAmount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtijDebitAmount.Location = New System.Drawing.Point(0, 119)
        Me.txtijDebitAmount.Name = "txtijDebitAmount"
        Me.txtijDebitAmount.Size = New System.Drawing.Size(11, 21)
        Me.txtijDebitAmount.TabIndex = 31
        Me.txtijDebitAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtijDebitAmount.Visible = False
        '
        'lblijVATNo
        '
        Me.lblijVATNo.BackColor = System.Drawing.Color.AntiqueWhite
        Me.lblijVATNo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblijVATNo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblijVATNo.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblijVATNo.Location = New System.Drawing.Point(551, 83)
        Me.lblijVATNo.Name = "lblijVATNo"
        Me.lblijVATNo.Size = New System.Drawing.Size(81, 20)
        Me.lblijVATNo.TabIndex = 270
        Me.lblijVATNo.Text = "CGST No"
        '
        'txtijServiceNo
        '
        Me.txtijServiceNo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtijServiceNo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtijServiceNo.Location = New System.Drawing.Point(150, 103)
        Me.txtijServiceNo.Name = "txtijServiceNo"
        Me.txtijServiceNo.Size = New System.Drawing.Size(158, 21)
        Me.txtijServiceNo.TabIndex = 12
        '
        'lblijServiceNo
        '
        Me.lblijServiceNo.BackColor = System.Drawing.Color.AntiqueWhite
        Me.lblijServiceNo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblijServiceNo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblijServiceNo.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblijServiceNo.Location = New System.Drawing.Point(10, 103)
        Me.lblijServiceNo.Name = "lblijServiceNo"
        Me.lblijServiceNo.Size = New System.Drawing.Size(140, 20)
        Me.lblijServiceNo.TabIndex = 266
        Me.lblijServiceNo.Text = "SGST No"
        '
        'txtijCustomRegnNo
        '
        Me.txtijCustomRegnNo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtijCustomRegnNo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtijCustomRegnNo.Location = New System.Drawing.Point(150, 123)
        Me.txtijCustomRegnNo.Name = "txtijCustomRegnNo"
        Me.txtijCustomRegnNo.Size = New System.Drawing.Size(158, 21)
        Me.txtijCustomRegnNo.TabIndex = 16
        '
        'lblijCustomRegnNo
        '
        Me.lblijCustomRegnNo.BackColor = System.Drawing.Color.AntiqueWhite
        Me.lblijCustomRegnNo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblijCustomRegnNo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblijCustomRegnNo.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblijCustomRegnNo.Location = New System.Drawing.Point(10, 123)
        Me.lblijCustomRegnNo.Name = "lblijCustomRegnNo"
        Me.lblijCustomRegnNo.Size = New System.Drawing.Size(140, 20)
        Me.lblijCustomRegnNo.TabIndex = 260
        Me.lblijCustomRegnNo.Text = "IGST No"
        '
        'txtijDocNo
        '
        Me.txtijDocNo.BackColor = System.Drawing.SystemColors.Window
        Me.txtijDocNo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtijDocNo.Enabled = False
        Me.txtijDocNo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtijDocNo.Location = New System.Drawing.Point(630, 24)
        Me.txtijDocNo.Name = "txtijDocNo"
        Me.txtijDocNo.Size = New System.Drawing.Size(194, 21)
        Me.txtijDocNo.TabIndex = 0
        '
        'txtijPartyBillDate
        '
        Me.txtijPartyBillDate.AllowSpinLoop = False
        Me.txtijPartyBillDate.Calendar.DayNameLength = 1
        CType(Me.txtijPartyBillDate, C1.Win.C1Input.C1TextBox).DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        CType(Me.txtijPartyBillDate, C1.Win.C1Input.C1TextBox).DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        CType(Me.txtijPartyBillDate, C1.Win.C1Input.C1TextBox).EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        CType(Me.txtijPartyBillDate, C1.Win.C1Input.C1TextBox).EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.txtijPartyBillDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtijPartyBillDate.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.txtijPartyBillDate.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.txtijPartyBillDate.ImageTransparentColor = System.Drawing.Color.Empty
        Me.txtijPartyBillDate.Location = New System.Drawing.Point(419, 83)
        Me.txtijPartyBillDate.Name = "txtijPartyBillDate"
        Me.txtijPartyBillDate.Size = New System.Drawing.Size(133, 20)
        Me.txtijPartyBillDate.TabIndex = 9
        CType(Me.txtijPartyBillDate, C1.Win.C1Input.C1TextBox).Tag = Nothing
        '
        'ddlijPartyCode
        '
        Me.ddlijPartyCode.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.ddlijPartyCode.AutoCompletion = True
        Me.ddlijPartyCode.AutoDropDown = True
        Me.ddlijPartyCode.AutoSelect = True
        Me.ddlijPartyCode.Caption = ""
        Me.ddlijPartyCode.CaptionHeight = 17
        Me.ddlijPartyCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ddlijPartyCode.ColumnCaptionHeight = 17
        Me.ddlijPartyCode.ColumnFooterHeight = 17
        Me.ddlijPartyCode.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.ddlijPartyCode.EditorBackColor = System.Drawing.SystemColors.Window
        Me.ddlijPartyCode.EditorFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ddlijPartyCode.EditorForeColor = System.Drawing.SystemColors.WindowText
        Me.ddlijPartyCode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ddlijPartyCode.Images.Add(CType(resources.GetObject("ddlijPartyCode.Images"), System.Drawing.Image))
        Me.ddlijPartyCode.ItemHeight = 15
        Me.ddlijPartyCode.Location = New System.Drawing.Point(419, 43)
        Me.ddlijPartyCode.MatchEntryTimeout = CType(2000, Long)
        Me.ddlijPartyCode.MaxDropDownItems = CType(5, Short)
        Me.ddlijPartyCode.MaxLength = 32767
        Me.ddlijPartyCode.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.ddlijPartyCode.Name = "ddlijPartyCode"
        Me.ddlijPartyCode.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.ddlijPartyCode.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.ddlijPartyCode.Size = New System.Drawing.Size(159, 21)
        Me.ddlijPartyCode.TabIndex = 5
        Me.ddlijPartyCode.PropBag = resources.GetString("ddlijPartyCode.PropBag")
        '
        'txtijBillAmount
        '
        Me.txtijBillAmount.BackColor = System.Drawing.SystemColors.Window
        Me.txtijBillAmount.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtijBillAmount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtijBillAmount.Location = New System.Drawing.Point(875, 103)
        Me.txtijBillAmount.Name = "txtijBillAmount"
        Me.txtijBillAmount.Size = New System.Drawing.Size(127, 21)
        Me.txtijBillAmount.TabIndex = 15
        Me.txtijBillAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtijDate
        '
        Me.txtijDate.AllowSpinLoop = False
        Me.txtijDate.Calendar.DayNameLength = 1
        CType(Me.txtijDate, C1.Win.C1Input.C1TextBox).DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        CType(Me.txtijDate, C1.Win.C1Input.C1TextBox).DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        CType(Me.txtijDate, C1.Win.C1Input.C1TextBox).EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        CType(Me.txtijDate, C1.Win.C1Input.C1TextBox).EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.txtijDate.Enabled = False
        Me.txtijDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtijDate.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.txtijDate.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.txtijDate.ImageTransparentColor = System.Drawing.Color.Empty
        Me.txtijDate.Location = New System.Drawing.Point(876, 24)
        Me.txtijDate.Name = "txtijDate"
        Me.txtijDate.Size = New System.Drawing.Size(126, 19)
        Me.txtijDate.TabIndex = 3
        CType(Me.txtijDate, C1.Win.C1Input.C1TextBox).Tag = Nothing
        '
        'ddlijType
        '
        Me.ddlijType.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.ddlijType.AutoCompletion = True
        Me.ddlijType.AutoDropDown = True
        Me.ddlijType.AutoSelect = True
        Me.ddlijType.Caption = ""
        Me.ddlijType.CaptionHeight = 17
        Me.ddlijType.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ddlijType.ColumnCaptionHeight = 17
        Me.ddlijType.ColumnFooterHeight = 17
        Me.ddlijType.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.ddlijType.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.ddlijType.EditorBackColor = System.Drawing.SystemColors.Window
        Me.ddlijType.EditorFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ddlijType.EditorForeColor = System.Drawing.SystemColors.WindowText
        Me.ddlijType.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ddlijType.Images.Add(CType(resources.GetObject("ddlijType.Images"), System.Drawing.Image))
        Me.ddlijType.ItemHeight = 15
        Me.ddlijType.Location = New System.Drawing.Point(150, 43)
        Me.ddlijType.MatchEntryTimeout = CType(2000, Long)
        Me.ddlijType.MaxDropDownItems = CType(5, Short)
        Me.ddlijType.MaxLength = 32767
        Me.ddlijType.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.ddlijType.Name = "ddlijType"
        Me.ddlijType.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.ddlijType.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.ddlijType.Size = New System.Drawing.Size(158, 21)
        Me.ddlijType.TabIndex = 4
        Me.ddlijType.PropBag = resources.GetString("ddlijType.PropBag")
        '
        'lblPartyCodeName
        '
        Me.lblPartyCodeName.BackColor = System.Drawing.Color.AntiqueWhite
        Me.lblPartyCodeName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPartyCodeName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPartyCodeName.Location = New System.Drawing.Point(307, 43)
        Me.lblPartyCodeName.Name = "lblPartyCodeName"
        Me.lblPartyCodeName.Size = New System.Drawing.Size(122, 20)
        Me.lblPartyCodeName.TabIndex = 230
        Me.lblPartyCodeName.Text = "Party Code/Name"
        '
        'txtijPartyBillNo
        '
        Me.txtijPartyBillNo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtijPartyBillNo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtijPartyBillNo.Location = New System.Drawing.Point(150, 83)
        Me.txtijPartyBillNo.Name = "txtijPartyBillNo"
        Me.txtijPartyBillNo.Size = New System.Drawing.Size(158, 21)
        Me.txtijPartyBillNo.TabIndex = 8
        '
        'lblijBillNo
        '
        Me.lblijBillNo.BackColor = System.Drawing.Color.AntiqueWhite
        Me.lblijBillNo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblijBillNo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblijBillNo.Location = New System.Drawing.Point(10, 83)
        Me.lblijBillNo.Name = "lblijBillNo"
        Me.lblijBillNo.Size = New System.Drawing.Size(140, 20)
        Me.lblijBillNo.TabIndex = 214
        Me.lblijBillNo.Text = "Bill No"
        '
        'lblijBillGeneralDescription
        '
        Me.lblijBillGeneralDescription.BackColor = System.Drawing.Color.AntiqueWhite
        Me.lblijBillGeneralDescription.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblijBillGeneralDescription.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblijBillGeneralDescription.Location = New System.Drawing.Point(10, 63)
        Me.lblijBillGeneralDescription.Name = "lblijBillGeneralDescription"
        Me.lblijBillGeneralDescription.Size = New System.Drawing.Size(140, 20)
        Me.lblijBillGeneralDescription.TabIndex = 203
        Me.lblijBillGeneralDescription.Text = "General Description"
        '
        'lbijlBillDate
        '
        Me.lbijlBillDate.BackColor = System.Drawing.Color.AntiqueWhite
        Me.lbijlBillDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbijlBillDate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbijlBillDate.Location = New System.Drawing.Point(307, 83)
        Me.lbijlBillDate.Name = "lbijlBillDate"
        Me.lbijlBillDate.Size = New System.Drawing.Size(112, 20)
        Me.lbijlBillDate.TabIndex = 201
        Me.lbijlBillDate.Text = "Bill Date"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.AntiqueWhite
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(10, 43)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(140, 20)
        Me.Label10.TabIndex = 184
        Me.Label10.Text = "Type"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.BodySTaxStatus)
        Me.Panel2.Controls.Add(Me.TDDCountryDet)
        Me.Panel2.Controls.Add(Me.TDDCoinStamp)
        Me.Panel2.Controls.Add(Me.BodyDDCostCode)
        Me.Panel2.Controls.Add(Me.BodyDDCostName)
        Me.Panel2.Controls.Add(Me.TDDCurrencyDet)
        Me.Panel2.Controls.Add(Me.TDDItemNameDet)
        Me.Panel2.Controls.Add(Me.TDDItemCodeDet)
        Me.Panel2.Controls.Add(Me.TrueDBGridItemDetail)
        Me.Panel2.Controls.Add(Me.TDDSaleType)
        Me.Panel2.Controls.Add(Me.TDDSaleTypeDedn)
        Me.Panel2.Controls.Add(Me.TxtOtherCharges)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.TxtNetAmount)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.TxtRoundOff)
        Me.Panel2.Controls.Add(Me.TxtDiscount)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.Label38)
        Me.Panel2.Controls.Add(Me.BodyUnit)
        Me.Panel2.Controls.Add(Me.BodyItemName)
        Me.Panel2.Controls.Add(Me.BodyItemCode)
        Me.Panel2.Controls.Add(Me.BodyDCode)
        Me.Panel2.Controls.Add(Me.BodySlCode)
        Me.Panel2.Controls.Add(Me.BodyLCode)
        Me.Panel2.Controls.Add(Me.BodyDetail)
        Me.Panel2.Controls.Add(Me.BodySubLedger)
        Me.Panel2.Controls.Add(Me.BodyLedger)
        Me.Panel2.Controls.Add(Me.txtTotalAmount)
        Me.Panel2.Controls.Add(Me.Label25)
        Me.Panel2.Controls.Add(Me.Label32)
        Me.Panel2.Controls.Add(Me.TrueDBGridBody)
        Me.Panel2.Location = New System.Drawing.Point(11, 184)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(991, 470)
        Me.Panel2.TabIndex = 200
        '
        'BodySTaxStatus
        '
        Me.BodySTaxStatus.AllowColMove = True
        Me.BodySTaxStatus.AllowColSelect = False
        Me.BodySTaxStatus.AllowRowSizing = CType(1, C1.Win.C1TrueDBGrid.RowSizingEnum)
        Me.BodySTaxStatus.AlternatingRows = False
        Me.BodySTaxStatus.CaptionStyle = Style1
        Me.BodySTaxStatus.ColumnCaptionHeight = 17
        Me.BodySTaxStatus.ColumnFooterHeight = 17
        Me.BodySTaxStatus.ColumnSelectorStyle = Style2
        Me.BodySTaxStatus.EvenRowStyle = Style3
        Me.BodySTaxStatus.FetchRowStyles = False
        Me.BodySTaxStatus.FooterStyle = Style4
        Me.BodySTaxStatus.HeadingStyle = Style5
        Me.BodySTaxStatus.HighLightRowStyle = Style6
        Me.BodySTaxStatus.Images.Add(CType(resources.GetObject("BodySTaxStatus.Images"), System.Drawing.Image))
        Me.BodySTaxStatus.Location = New System.Drawing.Point(394, 92)
        Me.BodySTaxStatus.Name = "BodySTaxStatus"
        Me.BodySTaxStatus.OddRowStyle = Style7
        Me.BodySTaxStatus.PropBag = resources.GetString("BodySTaxStatus.PropBag")
        Me.BodySTaxStatus.RecordSelectorStyle = Style8
        Me.BodySTaxStatus.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.BodySTaxStatus.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.BodySTaxStatus.RowSelectorStyle = Style9
        Me.BodySTaxStatus.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.BodySTaxStatus.ScrollTips = False
        Me.BodySTaxStatus.Size = New System.Drawing.Size(75, 23)
        Me.BodySTaxStatus.Style = Style10
        Me.BodySTaxStatus.TabIndex = 468
        Me.BodySTaxStatus.Text = "C1TrueDBDropdown1"
        Me.BodySTaxStatus.UseCompatibleTextRendering = False
        Me.BodySTaxStatus.Visible = False
        '
        'TDDCountryDet
        '
        Me.TDDCountryDet.AllowColMove = True
        Me.TDDCountryDet.AllowColSelect = False
        Me.TDDCountryDet.AllowRowSizing = CType(1, C1.Win.C1TrueDBGrid.RowSizingEnum)
        Me.TDDCountryDet.AlternatingRows = False
        Me.TDDCountryDet.CaptionStyle = Style11
        Me.TDDCountryDet.ColumnCaptionHeight = 17
        Me.TDDCountryDet.ColumnFooterHeight = 17
        Me.TDDCountryDet.ColumnSelectorStyle = Style12
        Me.TDDCountryDet.EvenRowStyle = Style13
        Me.TDDCountryDet.FetchRowStyles = False
        Me.TDDCountryDet.FooterStyle = Style14
        Me.TDDCountryDet.HeadingStyle = Style15
        Me.TDDCountryDet.HighLightRowStyle = Style16
        Me.TDDCountryDet.Images.Add(CType(resources.GetObject("TDDCountryDet.Images"), System.Drawing.Image))
        Me.TDDCountryDet.Location = New System.Drawing.Point(459, 267)
        Me.TDDCountryDet.Name = "TDDCountryDet"
        Me.TDDCountryDet.OddRowStyle = Style17
        Me.TDDCountryDet.PropBag = resources.GetString("TDDCountryDet.PropBag")
        Me.TDDCountryDet.RecordSelectorStyle = Style18
        Me.TDDCountryDet.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.TDDCountryDet.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.TDDCountryDet.RowSelectorStyle = Style19
        Me.TDDCountryDet.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.TDDCountryDet.ScrollTips = False
        Me.TDDCountryDet.Size = New System.Drawing.Size(75, 23)
        Me.TDDCountryDet.Style = Style20
        Me.TDDCountryDet.TabIndex = 467
        Me.TDDCountryDet.Text = "C1TrueDBDropdown1"
        Me.TDDCountryDet.UseCompatibleTextRendering = False
        Me.TDDCountryDet.Visible = False
        '
        'TDDCoinStamp
        '
        Me.TDDCoinStamp.AllowColMove = True
        Me.TDDCoinStamp.AllowColSelect = False
        Me.TDDCoinStamp.AllowRowSizing = CType(1, C1.Win.C1TrueDBGrid.RowSizingEnum)
        Me.TDDCoinStamp.AlternatingRows = False
        Me.TDDCoinStamp.CaptionStyle = Style21
        Me.TDDCoinStamp.ColumnCaptionHeight = 17
        Me.TDDCoinStamp.ColumnFooterHeight = 17
        Me.TDDCoinStamp.ColumnSelectorStyle = Style22
        Me.TDDCoinStamp.EvenRowStyle = Style23
        Me.TDDCoinStamp.FetchRowStyles = False
        Me.TDDCoinStamp.FooterStyle = Style24
        Me.TDDCoinStamp.HeadingStyle = Style25
        Me.TDDCoinStamp.HighLightRowStyle = Style26
        Me.TDDCoinStamp.Images.Add(CType(resources.GetObject("TDDCoinStamp.Images"), System.Drawing.Image))
        Me.TDDCoinStamp.Location = New System.Drawing.Point(362, 267)
        Me.TDDCoinStamp.Name = "TDDCoinStamp"
        Me.TDDCoinStamp.OddRowStyle = Style27
        Me.TDDCoinStamp.PropBag = resources.GetString("TDDCoinStamp.PropBag")
        Me.TDDCoinStamp.RecordSelectorStyle = Style28
        Me.TDDCoinStamp.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.TDDCoinStamp.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.TDDCoinStamp.RowSelectorStyle = Style29
        Me.TDDCoinStamp.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.TDDCoinStamp.ScrollTips = False
        Me.TDDCoinStamp.Size = New System.Drawing.Size(75, 23)
        Me.TDDCoinStamp.Style = Style30
        Me.TDDCoinStamp.TabIndex = 466
        Me.TDDCoinStamp.Text = "C1TrueDBDropdown1"
        Me.TDDCoinStamp.UseCompatibleTextRendering = False
        Me.TDDCoinStamp.Visible = False
        '
        'BodyDDCostCode
        '
        Me.BodyDDCostCode.AllowColMove = True
        Me.BodyDDCostCode.AllowColSelect = False
        Me.BodyDDCostCode.AllowRowSizing = CType(1, C1.Win.C1TrueDBGrid.RowSizingEnum)
        Me.BodyDDCostCode.AlternatingRows = False
        Me.BodyDDCostCode.CaptionStyle = Style31
        Me.BodyDDCostCode.ColumnCaptionHeight = 17
        Me.BodyDDCostCode.ColumnFooterHeight = 17
        Me.BodyDDCostCode.ColumnSelectorStyle = Style32
        Me.BodyDDCostCode.EvenRowStyle = Style33
        Me.BodyDDCostCode.FetchRowStyles = False
        Me.BodyDDCostCode.FooterStyle = Style34
        Me.BodyDDCostCode.HeadingStyle = Style35
        Me.BodyDDCostCode.HighLightRowStyle = Style36
        Me.BodyDDCostCode.Images.Add(CType(resources.GetObject("BodyDDCostCode.Images"), System.Drawing.Image))
        Me.BodyDDCostCode.Location = New System.Drawing.Point(625, 103)
        Me.BodyDDCostCode.Name = "BodyDDCostCode"
        Me.BodyDDCostCode.OddRowStyle = Style37
        Me.BodyDDCostCode.PropBag = resources.GetString("BodyDDCostCode.PropBag")
        Me.BodyDDCostCode.RecordSelectorStyle = Style38
        Me.BodyDDCostCode.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.BodyDDCostCode.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.BodyDDCostCode.RowSelectorStyle = Style39
        Me.BodyDDCostCode.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.BodyDDCostCode.ScrollTips = False
        Me.BodyDDCostCode.Size = New System.Drawing.Size(75, 23)
        Me.BodyDDCostCode.Style = Style40
        Me.BodyDDCostCode.TabIndex = 465
        Me.BodyDDCostCode.Text = "C1TrueDBDropdown2"
        Me.BodyDDCostCode.UseCompatibleTextRendering = False
        Me.BodyDDCostCode.Visible = False
        '
        'BodyDDCostName
        '
        Me.BodyDDCostName.AllowColMove = True
        Me.BodyDDCostName.AllowColSelect = False
        Me.BodyDDCostName.AllowRowSizing = CType(1, C1.Win.C1TrueDBGrid.RowSizingEnum)
        Me.BodyDDCostName.AlternatingRows = False
        Me.BodyDDCostName.CaptionStyle = Style41
        Me.BodyDDCostName.ColumnCaptionHeight = 17
        Me.BodyDDCostName.ColumnFooterHeight = 17
        Me.BodyDDCostName.ColumnSelectorStyle = Style42
        Me.BodyDDCostName.EvenRowStyle = Style43
        Me.BodyDDCostName.FetchRowStyles = False
        Me.BodyDDCostName.FooterStyle = Style44
        Me.BodyDDCostName.HeadingStyle = Style45
        Me.BodyDDCostName.HighLightRowStyle = Style46
        Me.BodyDDCostName.Images.Add(CType(resources.GetObject("BodyDDCostName.Images"), System.Drawing.Image))
        Me.BodyDDCostName.Location = New System.Drawing.Point(502, 103)
        Me.BodyDDCostName.Name = "BodyDDCostName"
        Me.BodyDDCostName.OddRowStyle = Style47
        Me.BodyDDCostName.PropBag = resources.GetString("BodyDDCostName.PropBag")
        Me.BodyDDCostName.RecordSelectorStyle = Style48
        Me.BodyDDCostName.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.BodyDDCostName.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.BodyDDCostName.RowSelectorStyle = Style49
        Me.BodyDDCostName.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.BodyDDCostName.ScrollTips = False
        Me.BodyDDCostName.Size = New System.Drawing.Size(75, 23)
        Me.BodyDDCostName.Style = Style50
        Me.BodyDDCostName.TabIndex = 464
        Me.BodyDDCostName.Text = "C1TrueDBDropdown1"
        Me.BodyDDCostName.UseCompatibleTextRendering = False
        Me.BodyDDCostName.Visible = False
        '
        'TDDCurrencyDet
        '
        Me.TDDCurrencyDet.AllowColMove = True
        Me.TDDCurrencyDet.AllowColSelect = False
        Me.TDDCurrencyDet.AllowRowSizing = CType(1, C1.Win.C1TrueDBGrid.RowSizingEnum)
        Me.TDDCurrencyDet.AlternatingRows = False
        Me.TDDCurrencyDet.CaptionStyle = Style51
        Me.TDDCurrencyDet.ColumnCaptionHeight = 17
        Me.TDDCurrencyDet.ColumnFooterHeight = 17
        Me.TDDCurrencyDet.ColumnSelectorStyle = Style52
        Me.TDDCurrencyDet.EvenRowStyle = Style53
        Me.TDDCurrencyDet.FetchRowStyles = False
        Me.TDDCurrencyDet.FooterStyle = Style54
        Me.TDDCurrencyDet.HeadingStyle = Style55
        Me.TDDCurrencyDet.HighLightRowStyle = Style56
        Me.TDDCurrencyDet.Images.Add(CType(resources.GetObject("TDDCurrencyDet.Images"), System.Drawing.Image))
        Me.TDDCurrencyDet.Location = New System.Drawing.Point(281, 267)
        Me.TDDCurrencyDet.Name = "TDDCurrencyDet"
        Me.TDDCurrencyDet.OddRowStyle = Style57
        Me.TDDCurrencyDet.PropBag = resources.GetString("TDDCurrencyDet.PropBag")
        Me.TDDCurrencyDet.RecordSelectorStyle = Style58
        Me.TDDCurrencyDet.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.TDDCurrencyDet.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.TDDCurrencyDet.RowSelectorStyle = Style59
        Me.TDDCurrencyDet.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.TDDCurrencyDet.ScrollTips = False
        Me.TDDCurrencyDet.Size = New System.Drawing.Size(75, 23)
        Me.TDDCurrencyDet.Style = Style60
        Me.TDDCurrencyDet.TabIndex = 463
        Me.TDDCurrencyDet.Text = "C1TrueDBDropdown1"
        Me.TDDCurrencyDet.UseCompatibleTextRendering = False
        Me.TDDCurrencyDet.Visible = False
        '
        'TDDItemNameDet
        '
        Me.TDDItemNameDet.AllowColMove = True
        Me.TDDItemNameDet.AllowColSelect = False
        Me.TDDItemNameDet.AllowRowSizing = CType(1, C1.Win.C1TrueDBGrid.RowSizingEnum)
        Me.TDDItemNameDet.AlternatingRows = False
        Me.TDDItemNameDet.CaptionStyle = Style61
        Me.TDDItemNameDet.ColumnCaptionHeight = 17
        Me.TDDItemNameDet.ColumnFooterHeight = 17
        Me.TDDItemNameDet.ColumnSelectorStyle = Style62
        Me.TDDItemNameDet.EvenRowStyle = Style63
        Me.TDDItemNameDet.FetchRowStyles = False
        Me.TDDItemNameDet.FooterStyle = Style64
        Me.TDDItemNameDet.HeadingStyle = Style65
        Me.TDDItemNameDet.HighLightRowStyle = Style66
        Me.TDDItemNameDet.Images.Add(CType(resources.GetObject("TDDItemNameDet.Images"), System.Drawing.Image))
        Me.TDDItemNameDet.Location = New System.Drawing.Point(178, 267)
        Me.TDDItemNameDet.Name = "TDDItemNameDet"
        Me.TDDItemNameDet.OddRowStyle = Style67
        Me.TDDItemNameDet.PropBag = resources.GetString("TDDItemNameDet.PropBag")
        Me.TDDItemNameDet.RecordSelectorStyle = Style68
        Me.TDDItemNameDet.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.TDDItemNameDet.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.TDDItemNameDet.RowSelectorStyle = Style69
        Me.TDDItemNameDet.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.TDDItemNameDet.ScrollTips = False
        Me.TDDItemNameDet.Size = New System.Drawing.Size(75, 23)
        Me.TDDItemNameDet.Style = Style70
        Me.TDDItemNameDet.TabIndex = 462
        Me.TDDItemNameDet.Text = "C1TrueDBDropdown1"
        Me.TDDItemNameDet.UseCompatibleTextRendering = False
        Me.TDDItemNameDet.Visible = False
        '
        'TDDItemCodeDet
        '
        Me.TDDItemCodeDet.AllowColMove = True
        Me.TDDItemCodeDet.AllowColSelect = False
        Me.TDDItemCodeDet.AllowRowSizing = CType(1, C1.Win.C1TrueDBGrid.RowSizingEnum)
        Me.TDDItemCodeDet.AlternatingRows = False
        Me.TDDItemCodeDet.CaptionStyle = Style71
        Me.TDDItemCodeDet.ColumnCaptionHeight = 17
        Me.TDDItemCodeDet.ColumnFooterHeight = 17
        Me.TDDItemCodeDet.ColumnSelectorStyle = Style72
        Me.TDDItemCodeDet.EvenRowStyle = Style73
        Me.TDDItemCodeDet.FetchRowStyles = False
        Me.TDDItemCodeDet.FooterStyle = Style74
        Me.TDDItemCodeDet.HeadingStyle = Style75
        Me.TDDItemCodeDet.HighLightRowStyle = Style76
        Me.TDDItemCodeDet.Images.Add(CType(resources.GetObject("TDDItemCodeDet.Images"), System.Drawing.Image))
        Me.TDDItemCodeDet.Location = New System.Drawing.Point(85, 267)
        Me.TDDItemCodeDet.Name = "TDDItemCodeDet"
        Me.TDDItemCodeDet.OddRowStyle = Style77
        Me.TDDItemCodeDet.PropBag = resources.GetString("TDDItemCodeDet.PropBag")
        Me.TDDItemCodeDet.RecordSelectorStyle = Style78
        Me.TDDItemCodeDet.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.TDDItemCodeDet.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.TDDItemCodeDet.RowSelectorStyle = Style79
        Me.TDDItemCodeDet.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.TDDItemCodeDet.ScrollTips = False
        Me.TDDItemCodeDet.Size = New System.Drawing.Size(75, 23)
        Me.TDDItemCodeDet.Style = Style80
        Me.TDDItemCodeDet.TabIndex = 461
        Me.TDDItemCodeDet.Text = "C1TrueDBDropdown1"
        Me.TDDItemCodeDet.UseCompatibleTextRendering = False
        Me.TDDItemCodeDet.Visible = False
        '
        'TrueDBGridItemDetail
        '
        Me.TrueDBGridItemDetail.AllowColMove = False
        Me.TrueDBGridItemDetail.AllowDelete = True
        Me.TrueDBGridItemDetail.AlternatingRows = True
        Me.TrueDBGridItemDetail.BackColor = System.Drawing.Color.White
        Me.TrueDBGridItemDetail.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TrueDBGridItemDetail.ColumnFooters = True
        Me.TrueDBGridItemDetail.FlatStyle = C1.Win.C1TrueDBGrid.FlatModeEnum.Flat
        Me.TrueDBGridItemDetail.GroupByCaption = "Drag a column header here to group by that column"
        Me.TrueDBGridItemDetail.Images.Add(CType(resources.GetObject("TrueDBGridItemDetail.Images"), System.Drawing.Image))
        Me.TrueDBGridItemDetail.Location = New System.Drawing.Point(1, 248)
        Me.TrueDBGridItemDetail.Name = "TrueDBGridItemDetail"
        Me.TrueDBGridItemDetail.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.TrueDBGridItemDetail.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.TrueDBGridItemDetail.PreviewInfo.ZoomFactor = 75
        Me.TrueDBGridItemDetail.PrintInfo.MeasurementDevice = CType(1, C1.Win.C1TrueDBGrid.PrintInfo.MeasurementDeviceEnum)
        Me.TrueDBGridItemDetail.PrintInfo.MeasurementPrinterName = Nothing
        Me.TrueDBGridItemDetail.PrintInfo.PageSettings = CType(resources.GetObject("TrueDBGridItemDetail.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.TrueDBGridItemDetail.PropBag = resources.GetString("TrueDBGridItemDetail.PropBag")
        Me.TrueDBGridItemDetail.Size = New System.Drawing.Size(988, 196)
        Me.TrueDBGridItemDetail.TabIndex = 26
        Me.TrueDBGridItemDetail.Text = "C1TrueDBGrid1"
        Me.TrueDBGridItemDetail.UseCompatibleTextRendering = False
        Me.TrueDBGridItemDetail.WrapCellPointer = True
        '
        'TDDSaleType
        '
        Me.TDDSaleType.AllowColMove = True
        Me.TDDSaleType.AllowColSelect = True
        Me.TDDSaleType.AllowRowSizing = CType(1, C1.Win.C1TrueDBGrid.RowSizingEnum)
        Me.TDDSaleType.AlternatingRows = False
        Me.TDDSaleType.BackColor = System.Drawing.Color.White
        Me.TDDSaleType.CaptionStyle = Style81
        Me.TDDSaleType.ColumnCaptionHeight = 17
        Me.TDDSaleType.ColumnFooterHeight = 17
        Me.TDDSaleType.ColumnSelectorStyle = Style82
        Me.TDDSaleType.EvenRowStyle = Style83
        Me.TDDSaleType.FetchRowStyles = False
        Me.TDDSaleType.FooterStyle = Style84
        Me.TDDSaleType.HeadingStyle = Style85
        Me.TDDSaleType.HighLightRowStyle = Style86
        Me.TDDSaleType.Images.Add(CType(resources.GetObject("TDDSaleType.Images"), System.Drawing.Image))
        Me.TDDSaleType.Location = New System.Drawing.Point(785, 50)
        Me.TDDSaleType.Name = "TDDSaleType"
        Me.TDDSaleType.OddRowStyle = Style87
        Me.TDDSaleType.PropBag = resources.GetString("TDDSaleType.PropBag")
        Me.TDDSaleType.RecordSelectorStyle = Style88
        Me.TDDSaleType.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.TDDSaleType.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.TDDSaleType.RowSelectorStyle = Style89
        Me.TDDSaleType.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.TDDSaleType.ScrollTips = False
        Me.TDDSaleType.Size = New System.Drawing.Size(26, 23)
        Me.TDDSaleType.Style = Style90
        Me.TDDSaleType.TabIndex = 449
        Me.TDDSaleType.Text = "C1TrueDBDropdown1"
        Me.TDDSaleType.UseCompatibleTextRendering = False
        Me.TDDSaleType.Visible = False
        '
        'TDDSaleTypeDedn
        '
        Me.TDDSaleTypeDedn.AllowColMove = True
        Me.TDDSaleTypeDedn.AllowColSelect = True
        Me.TDDSaleTypeDedn.AllowRowSizing = CType(1, C1.Win.C1TrueDBGrid.RowSizingEnum)
        Me.TDDSaleTypeDedn.AlternatingRows = False
        Me.TDDSaleTypeDedn.BackColor = System.Drawing.Color.White
        Me.TDDSaleTypeDedn.CaptionStyle = Style91
        Me.TDDSaleTypeDedn.ColumnCaptionHeight = 17
        Me.TDDSaleTypeDedn.ColumnFooterHeight = 17
        Me.TDDSaleTypeDedn.ColumnSelectorStyle = Style92
        Me.TDDSaleTypeDedn.EvenRowStyle = Style93
        Me.TDDSaleTypeDedn.FetchRowStyles = False
        Me.TDDSaleTypeDedn.FooterStyle = Style94
        Me.TDDSaleTypeDedn.HeadingStyle = Style95
        Me.TDDSaleTypeDedn.HighLightRowStyle = Style96
        Me.TDDSaleTypeDedn.Images.Add(CType(resources.GetObject("TDDSaleTypeDedn.Images"), System.Drawing.Image))
        Me.TDDSaleTypeDedn.Location = New System.Drawing.Point(806, 50)
        Me.TDDSaleTypeDedn.Name = "TDDSaleTypeDedn"
        Me.TDDSaleTypeDedn.OddRowStyle = Style97
        Me.TDDSaleTypeDedn.PropBag = resources.GetString("TDDSaleTypeDedn.PropBag")
        Me.TDDSaleTypeDedn.RecordSelectorStyle = Style98
        Me.TDDSaleTypeDedn.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.TDDSaleTypeDedn.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.TDDSaleTypeDedn.RowSelectorStyle = Style99
        Me.TDDSaleTypeDedn.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.TDDSaleTypeDedn.ScrollTips = False
        Me.TDDSaleTypeDedn.Size = New System.Drawing.Size(26, 23)
        Me.TDDSaleTypeDedn.Style = Style100
        Me.TDDSaleTypeDedn.TabIndex = 448
        Me.TDDSaleTypeDedn.Text = "C1TrueDBDropdown1"
        Me.TDDSaleTypeDedn.UseCompatibleTextRendering = False
        Me.TDDSaleTypeDedn.Visible = False
        '
        'TxtOtherCharges
        '
        Me.TxtOtherCharges.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtOtherCharges.Enabled = False
        Me.TxtOtherCharges.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOtherCharges.Location = New System.Drawing.Point(281, 447)
        Me.TxtOtherCharges.Name = "TxtOtherCharges"
        Me.TxtOtherCharges.Size = New System.Drawing.Size(115, 21)
        Me.TxtOtherCharges.TabIndex = 459
        Me.TxtOtherCharges.Visible = False
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.AntiqueWhite
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label6.Location = New System.Drawing.Point(200, 447)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(81, 20)
        Me.Label6.TabIndex = 458
        Me.Label6.Text = "Oth Charges"
        Me.Label6.Visible = False
        '
        'TxtNetAmount
        '
        Me.TxtNetAmount.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtNetAmount.Enabled = False
        Me.TxtNetAmount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNetAmount.Location = New System.Drawing.Point(85, 447)
        Me.TxtNetAmount.Name = "TxtNetAmount"
        Me.TxtNetAmount.Size = New System.Drawing.Size(115, 21)
        Me.TxtNetAmount.TabIndex = 457
        Me.TxtNetAmount.Visible = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.AntiqueWhite
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label4.Location = New System.Drawing.Point(4, 447)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(81, 20)
        Me.Label4.TabIndex = 456
        Me.Label4.Text = "Amount"
        Me.Label4.Visible = False
        '
        'TxtRoundOff
        '
        Me.TxtRoundOff.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtRoundOff.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRoundOff.Location = New System.Drawing.Point(673, 447)
        Me.TxtRoundOff.Name = "TxtRoundOff"
        Me.TxtRoundOff.Size = New System.Drawing.Size(115, 21)
        Me.TxtRoundOff.TabIndex = 450
        Me.TxtRoundOff.Visible = False
        '
        'TxtDiscount
        '
        Me.TxtDiscount.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtDiscount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDiscount.Location = New System.Drawing.Point(477, 447)
        Me.TxtDiscount.Name = "TxtDiscount"
        Me.TxtDiscount.Size = New System.Drawing.Size(115, 21)
        Me.TxtDiscount.TabIndex = 451
        Me.TxtDiscount.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.AntiqueWhite
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label2.Location = New System.Drawing.Point(592, 447)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(81, 20)
        Me.Label2.TabIndex = 449
        Me.Label2.Text = "Round Off"
        Me.Label2.Visible = False
        '
        'Label38
        '
        Me.Label38.BackColor = System.Drawing.Color.AntiqueWhite
        Me.Label38.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label38.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label38.Location = New System.Drawing.Point(396, 447)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(81, 20)
        Me.Label38.TabIndex = 448
        Me.Label38.Text = "Discount"
        Me.Label38.Visible = False
        '
        'BodyUnit
        '
        Me.BodyUnit.AllowColMove = True
        Me.BodyUnit.AllowColSelect = False
        Me.BodyUnit.AllowRowSizing = CType(1, C1.Win.C1TrueDBGrid.RowSizingEnum)
        Me.BodyUnit.AlternatingRows = False
        Me.BodyUnit.CaptionStyle = Style101
        Me.BodyUnit.ColumnCaptionHeight = 17
        Me.BodyUnit.ColumnFooterHeight = 17
        Me.BodyUnit.ColumnSelectorStyle = Style102
        Me.BodyUnit.EvenRowStyle = Style103
        Me.BodyUnit.FetchRowStyles = False
        Me.BodyUnit.FooterStyle = Style104
        Me.BodyUnit.HeadingStyle = Style105
        Me.BodyUnit.HighLightRowStyle = Style106
        Me.BodyUnit.Images.Add(CType(resources.GetObject("BodyUnit.Images"), System.Drawing.Image))
        Me.BodyUnit.Location = New System.Drawing.Point(640, 19)
        Me.BodyUnit.Name = "BodyUnit"
        Me.BodyUnit.OddRowStyle = Style107
        Me.BodyUnit.PropBag = resources.GetString("BodyUnit.PropBag")
        Me.BodyUnit.RecordSelectorStyle = Style108
        Me.BodyUnit.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.BodyUnit.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.BodyUnit.RowSelectorStyle = Style109
        Me.BodyUnit.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.BodyUnit.ScrollTips = False
        Me.BodyUnit.Size = New System.Drawing.Size(75, 23)
        Me.BodyUnit.Style = Style110
        Me.BodyUnit.TabIndex = 447
        Me.BodyUnit.Text = "C1TrueDBDropdown1"
        Me.BodyUnit.UseCompatibleTextRendering = False
        Me.BodyUnit.Visible = False
        '
        'BodyItemName
        '
        Me.BodyItemName.AllowColMove = True
        Me.BodyItemName.AllowColSelect = False
        Me.BodyItemName.AllowRowSizing = CType(1, C1.Win.C1TrueDBGrid.RowSizingEnum)
        Me.BodyItemName.AlternatingRows = False
        Me.BodyItemName.CaptionStyle = Style111
        Me.BodyItemName.ColumnCaptionHeight = 17
        Me.BodyItemName.ColumnFooterHeight = 17
        Me.BodyItemName.ColumnSelectorStyle = Style112
        Me.BodyItemName.EvenRowStyle = Style113
        Me.BodyItemName.FetchRowStyles = False
        Me.BodyItemName.FooterStyle = Style114
        Me.BodyItemName.HeadingStyle = Style115
        Me.BodyItemName.HighLightRowStyle = Style116
        Me.BodyItemName.Images.Add(CType(resources.GetObject("BodyItemName.Images"), System.Drawing.Image))
        Me.BodyItemName.Location = New System.Drawing.Point(559, 19)
        Me.BodyItemName.Name = "BodyItemName"
        Me.BodyItemName.OddRowStyle = Style117
        Me.BodyItemName.PropBag = resources.GetString("BodyItemName.PropBag")
        Me.BodyItemName.RecordSelectorStyle = Style118
        Me.BodyItemName.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.BodyItemName.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.BodyItemName.RowSelectorStyle = Style119
        Me.BodyItemName.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.BodyItemName.ScrollTips = False
        Me.BodyItemName.Size = New System.Drawing.Size(75, 23)
        Me.BodyItemName.Style = Style120
        Me.BodyItemName.TabIndex = 446
        Me.BodyItemName.Text = "C1TrueDBDropdown1"
        Me.BodyItemName.UseCompatibleTextRendering = False
        Me.BodyItemName.Visible = False
        '
        'BodyItemCode
        '
        Me.BodyItemCode.AllowColMove = True
        Me.BodyItemCode.AllowColSelect = False
        Me.BodyItemCode.AllowRowSizing = CType(1, C1.Win.C1TrueDBGrid.RowSizingEnum)
        Me.BodyItemCode.AlternatingRows = False
        Me.BodyItemCode.CaptionStyle = Style121
        Me.BodyItemCode.ColumnCaptionHeight = 17
        Me.BodyItemCode.ColumnFooterHeight = 17
        Me.BodyItemCode.ColumnSelectorStyle = Style122
        Me.BodyItemCode.EvenRowStyle = Style123
        Me.BodyItemCode.FetchRowStyles = False
        Me.BodyItemCode.FooterStyle = Style124
        Me.BodyItemCode.HeadingStyle = Style125
        Me.BodyItemCode.HighLightRowStyle = Style126
        Me.BodyItemCode.Images.Add(CType(resources.GetObject("BodyItemCode.Images"), System.Drawing.Image))
        Me.BodyItemCode.Location = New System.Drawing.Point(478, 19)
        Me.BodyItemCode.Name = "BodyItemCode"
        Me.BodyItemCode.OddRowStyle = Style127
        Me.BodyItemCode.PropBag = resources.GetString("BodyItemCode.PropBag")
        Me.BodyItemCode.RecordSelectorStyle = Style128
        Me.BodyItemCode.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.BodyItemCode.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.BodyItemCode.RowSelectorStyle = Style129
        Me.BodyItemCode.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.BodyItemCode.ScrollTips = False
        Me.BodyItemCode.Size = New System.Drawing.Size(75, 23)
        Me.BodyItemCode.Style = Style130
        Me.BodyItemCode.TabIndex = 445
        Me.BodyItemCode.Text = "C1TrueDBDropdown1"
        Me.BodyItemCode.UseCompatibleTextRendering = False
        Me.BodyItemCode.Visible = False
        '
        'BodyDCode
        '
        Me.BodyDCode.AllowColMove = True
        Me.BodyDCode.AllowColSelect = False
        Me.BodyDCode.AllowRowSizing = CType(1, C1.Win.C1TrueDBGrid.RowSizingEnum)
        Me.BodyDCode.AlternatingRows = False
        Me.BodyDCode.CaptionStyle = Style131
        Me.BodyDCode.ColumnCaptionHeight = 17
        Me.BodyDCode.ColumnFooterHeight = 17
        Me.BodyDCode.ColumnSelectorStyle = Style132
        Me.BodyDCode.EvenRowStyle = Style133
        Me.BodyDCode.FetchRowStyles = False
        Me.BodyDCode.FooterStyle = Style134
        Me.BodyDCode.HeadingStyle = Style135
        Me.BodyDCode.HighLightRowStyle = Style136
        Me.BodyDCode.Images.Add(CType(resources.GetObject("BodyDCode.Images"), System.Drawing.Image))
        Me.BodyDCode.Location = New System.Drawing.Point(319, 19)
        Me.BodyDCode.Name = "BodyDCode"
        Me.BodyDCode.OddRowStyle = Style137
        Me.BodyDCode.PropBag = resources.GetString("BodyDCode.PropBag")
        Me.BodyDCode.RecordSelectorStyle = Style138
        Me.BodyDCode.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.BodyDCode.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.BodyDCode.RowSelectorStyle = Style139
        Me.BodyDCode.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.BodyDCode.ScrollTips = False
        Me.BodyDCode.Size = New System.Drawing.Size(75, 23)
        Me.BodyDCode.Style = Style140
        Me.BodyDCode.TabIndex = 444
        Me.BodyDCode.Text = "C1TrueDBDropdown1"
        Me.BodyDCode.UseCompatibleTextRendering = False
        Me.BodyDCode.Visible = False
        '
        'BodySlCode
        '
        Me.BodySlCode.AllowColMove = True
        Me.BodySlCode.AllowColSelect = False
        Me.BodySlCode.AllowRowSizing = CType(1, C1.Win.C1TrueDBGrid.RowSizingEnum)
        Me.BodySlCode.AlternatingRows = False
        Me.BodySlCode.CaptionStyle = Style141
        Me.BodySlCode.ColumnCaptionHeight = 17
        Me.BodySlCode.ColumnFooterHeight = 17
        Me.BodySlCode.ColumnSelectorStyle = Style142
        Me.BodySlCode.EvenRowStyle = Style143
        Me.BodySlCode.FetchRowStyles = False
        Me.BodySlCode.FooterStyle = Style144
        Me.BodySlCode.HeadingStyle = Style145
        Me.BodySlCode.HighLightRowStyle = Style146
        Me.BodySlCode.Images.Add(CType(resources.GetObject("BodySlCode.Images"), System.Drawing.Image))
        Me.BodySlCode.Location = New System.Drawing.Point(164, 19)
        Me.BodySlCode.Name = "BodySlCode"
        Me.BodySlCode.OddRowStyle = Style147
        Me.BodySlCode.PropBag = resources.GetString("BodySlCode.PropBag")
        Me.BodySlCode.RecordSelectorStyle = Style148
        Me.BodySlCode.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.BodySlCode.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.BodySlCode.RowSelectorStyle = Style149
        Me.BodySlCode.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.BodySlCode.ScrollTips = False
        Me.BodySlCode.Size = New System.Drawing.Size(75, 23)
        Me.BodySlCode.Style = Style150
        Me.BodySlCode.TabIndex = 443
        Me.BodySlCode.Text = "C1TrueDBDropdown1"
        Me.BodySlCode.UseCompatibleTextRendering = False
        Me.BodySlCode.Visible = False
        '
        'BodyLCode
        '
        Me.BodyLCode.AllowColMove = True
        Me.BodyLCode.AllowColSelect = False
        Me.BodyLCode.AllowRowSizing = CType(1, C1.Win.C1TrueDBGrid.RowSizingEnum)
        Me.BodyLCode.AlternatingRows = False
        Me.BodyLCode.CaptionStyle = Style151
        Me.BodyLCode.ColumnCaptionHeight = 17
        Me.BodyLCode.ColumnFooterHeight = 17
        Me.BodyLCode.ColumnSelectorStyle = Style152
        Me.BodyLCode.EvenRowStyle = Style153
        Me.BodyLCode.FetchRowStyles = False
        Me.BodyLCode.FooterStyle = Style154
        Me.BodyLCode.HeadingStyle = Style155
        Me.BodyLCode.HighLightRowStyle = Style156
        Me.BodyLCode.Images.Add(CType(resources.GetObject("BodyLCode.Images"), System.Drawing.Image))
        Me.BodyLCode.Location = New System.Drawing.Point(8, 19)
        Me.BodyLCode.Name = "BodyLCode"
        Me.BodyLCode.OddRowStyle = Style157
        Me.BodyLCode.PropBag = resources.GetString("BodyLCode.PropBag")
        Me.BodyLCode.RecordSelectorStyle = Style158
        Me.BodyLCode.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.BodyLCode.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.BodyLCode.RowSelectorStyle = Style159
        Me.BodyLCode.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.BodyLCode.ScrollTips = False
        Me.BodyLCode.Size = New System.Drawing.Size(75, 23)
        Me.BodyLCode.Style = Style160
        Me.BodyLCode.TabIndex = 442
        Me.BodyLCode.Text = "C1TrueDBDropdown1"
        Me.BodyLCode.UseCompatibleTextRendering = False
        Me.BodyLCode.Visible = False
        '
        'BodyDetail
        '
        Me.BodyDetail.AllowColMove = True
        Me.BodyDetail.AllowColSelect = False
        Me.BodyDetail.AllowRowSizing = CType(1, C1.Win.C1TrueDBGrid.RowSizingEnum)
        Me.BodyDetail.AlternatingRows = False
        Me.BodyDetail.CaptionStyle = Style161
        Me.BodyDetail.ColumnCaptionHeight = 17
        Me.BodyDetail.ColumnFooterHeight = 17
        Me.BodyDetail.ColumnSelectorStyle = Style162
        Me.BodyDetail.EvenRowStyle = Style163
        Me.BodyDetail.FetchRowStyles = False
        Me.BodyDetail.FooterStyle = Style164
        Me.BodyDetail.HeadingStyle = Style165
        Me.BodyDetail.HighLightRowStyle = Style166
        Me.BodyDetail.Images.Add(CType(resources.GetObject("BodyDetail.Images"), System.Drawing.Image))
        Me.BodyDetail.Location = New System.Drawing.Point(397, 19)
        Me.BodyDetail.Name = "BodyDetail"
        Me.BodyDetail.OddRowStyle = Style167
        Me.BodyDetail.PropBag = resources.GetString("BodyDetail.PropBag")
        Me.BodyDetail.RecordSelectorStyle = Style168
        Me.BodyDetail.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.BodyDetail.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.BodyDetail.RowSelectorStyle = Style169
        Me.BodyDetail.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.BodyDetail.ScrollTips = False
        Me.BodyDetail.Size = New System.Drawing.Size(75, 23)
        Me.BodyDetail.Style = Style170
        Me.BodyDetail.TabIndex = 441
        Me.BodyDetail.Text = "C1TrueDBDropdown1"
        Me.BodyDetail.UseCompatibleTextRendering = False
        Me.BodyDetail.Visible = False
        '
        'BodySubLedger
        '
        Me.BodySubLedger.AllowColMove = True
        Me.BodySubLedger.AllowColSelect = False
        Me.BodySubLedger.AllowRowSizing = CType(1, C1.Win.C1TrueDBGrid.RowSizingEnum)
        Me.BodySubLedger.AlternatingRows = False
        Me.BodySubLedger.CaptionStyle = Style171
        Me.BodySubLedger.ColumnCaptionHeight = 17
        Me.BodySubLedger.ColumnFooterHeight = 17
        Me.BodySubLedger.ColumnSelectorStyle = Style172
        Me.BodySubLedger.EvenRowStyle = Style173
        Me.BodySubLedger.FetchRowStyles = False
        Me.BodySubLedger.FooterStyle = Style174
        Me.BodySubLedger.HeadingStyle = Style175
        Me.BodySubLedger.HighLightRowStyle = Style176
        Me.BodySubLedger.Images.Add(CType(resources.GetObject("BodySubLedger.Images"), System.Drawing.Image))
        Me.BodySubLedger.Location = New System.Drawing.Point(242, 19)
        Me.BodySubLedger.Name = "BodySubLedger"
        Me.BodySubLedger.OddRowStyle = Style177
        Me.BodySubLedger.PropBag = resources.GetString("BodySubLedger.PropBag")
        Me.BodySubLedger.RecordSelectorStyle = Style178
        Me.BodySubLedger.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.BodySubLedger.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.BodySubLedger.RowSelectorStyle = Style179
        Me.BodySubLedger.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.BodySubLedger.ScrollTips = False
        Me.BodySubLedger.Size = New System.Drawing.Size(75, 23)
        Me.BodySubLedger.Style = Style180
        Me.BodySubLedger.TabIndex = 440
        Me.BodySubLedger.Text = "C1TrueDBDropdown1"
        Me.BodySubLedger.UseCompatibleTextRendering = False
        Me.BodySubLedger.Visible = False
        '
        'BodyLedger
        '
        Me.BodyLedger.AllowColMove = True
        Me.BodyLedger.AllowColSelect = False
        Me.BodyLedger.AllowRowSizing = CType(1, C1.Win.C1TrueDBGrid.RowSizingEnum)
        Me.BodyLedger.AlternatingRows = False
        Me.BodyLedger.CaptionStyle = Style181
        Me.BodyLedger.ColumnCaptionHeight = 17
        Me.BodyLedger.ColumnFooterHeight = 17
        Me.BodyLedger.ColumnSelectorStyle = Style182
        Me.BodyLedger.EvenRowStyle = Style183
        Me.BodyLedger.FetchRowStyles = False
        Me.BodyLedger.FooterStyle = Style184
        Me.BodyLedger.HeadingStyle = Style185
        Me.BodyLedger.HighLightRowStyle = Style186
        Me.BodyLedger.Images.Add(CType(resources.GetObject("BodyLedger.Images"), System.Drawing.Image))
        Me.BodyLedger.Location = New System.Drawing.Point(86, 19)
        Me.BodyLedger.Name = "BodyLedger"
        Me.BodyLedger.OddRowStyle = Style187
        Me.BodyLedger.PropBag = resources.GetString("BodyLedger.PropBag")
        Me.BodyLedger.RecordSelectorStyle = Style188
        Me.BodyLedger.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.BodyLedger.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.BodyLedger.RowSelectorStyle = Style189
        Me.BodyLedger.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.BodyLedger.ScrollTips = False
        Me.BodyLedger.Size = New System.Drawing.Size(75, 23)
        Me.BodyLedger.Style = Style190
        Me.BodyLedger.TabIndex = 439
        Me.BodyLedger.Text = "C1TrueDBDropdown1"
        Me.BodyLedger.UseCompatibleTextRendering = False
        Me.BodyLedger.Visible = False
        '
        'txtTotalAmount
        '
        Me.txtTotalAmount.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtTotalAmount.Enabled = False
        Me.txtTotalAmount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalAmount.Location = New System.Drawing.Point(869, 447)
        Me.txtTotalAmount.Name = "txtTotalAmount"
        Me.txtTotalAmount.Size = New System.Drawing.Size(115, 21)
        Me.txtTotalAmount.TabIndex = 409
        Me.txtTotalAmount.Visible = False
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.White
        Me.Label25.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label25.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label25.Location = New System.Drawing.Point(359, 479)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(243, 20)
        Me.Label25.TabIndex = 428
        Me.Label25.Visible = False
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.AntiqueWhite
        Me.Label32.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label32.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label32.Location = New System.Drawing.Point(788, 447)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(81, 20)
        Me.Label32.TabIndex = 410
        Me.Label32.Text = "Inv Amt"
        Me.Label32.Visible = False
        '
        'TrueDBGridBody
        '
        Me.TrueDBGridBody.AllowColMove = False
        Me.TrueDBGridBody.AllowDelete = True
        Me.TrueDBGridBody.AlternatingRows = True
        Me.TrueDBGridBody.BackColor = System.Drawing.Color.White
        Me.TrueDBGridBody.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TrueDBGridBody.ColumnFooters = True
        Me.TrueDBGridBody.FlatStyle = C1.Win.C1TrueDBGrid.FlatModeEnum.Flat
        Me.TrueDBGridBody.GroupByCaption = "Drag a column header here to group by that column"
        Me.TrueDBGridBody.Images.Add(CType(resources.GetObject("TrueDBGridBody.Images"), System.Drawing.Image))
        Me.TrueDBGridBody.Location = New System.Drawing.Point(1, 2)
        Me.TrueDBGridBody.Name = "TrueDBGridBody"
        Me.TrueDBGridBody.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.TrueDBGridBody.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.TrueDBGridBody.PreviewInfo.ZoomFactor = 75
        Me.TrueDBGridBody.PrintInfo.MeasurementDevice = CType(1, C1.Win.C1TrueDBGrid.PrintInfo.MeasurementDeviceEnum)
        Me.TrueDBGridBody.PrintInfo.MeasurementPrinterName = Nothing
        Me.TrueDBGridBody.PrintInfo.PageSettings = CType(resources.GetObject("TrueDBGridBody.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.TrueDBGridBody.PropBag = resources.GetString("TrueDBGridBody.PropBag")
        Me.TrueDBGridBody.Size = New System.Drawing.Size(988, 244)
        Me.TrueDBGridBody.TabIndex = 25
        Me.TrueDBGridBody.Text = "C1TrueDBGrid1"
        Me.TrueDBGridBody.UseCompatibleTextRendering = False
        Me.TrueDBGridBody.WrapCellPointer = True
        '
        'lblTypeDate
        '
        Me.lblTypeDate.BackColor = System.Drawing.Color.AntiqueWhite
        Me.lblTypeDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTypeDate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTypeDate.Location = New System.Drawing.Point(820, 24)
        Me.lblTypeDate.Name = "lblTypeDate"
        Me.lblTypeDate.Size = New System.Drawing.Size(56, 20)
        Me.lblTypeDate.TabIndex = 231
        Me.lblTypeDate.Text = "Date"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.AntiqueWhite
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(592, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 20)
        Me.Label1.TabIndex = 253
        Me.Label1.Text = "No"
        '
        'lblOrderDate
        '
        Me.lblOrderDate.BackColor = System.Drawing.Color.AntiqueWhite
        Me.lblOrderDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOrderDate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrderDate.Location = New System.Drawing.Point(381, 24)
        Me.lblOrderDate.Name = "lblOrderDate"
        Me.lblOrderDate.Size = New System.Drawing.Size(85, 20)
        Me.lblOrderDate.TabIndex = 11
        Me.lblOrderDate.Text = "Order Date"
        '
        'ddlijOrderNo
        '
        Me.ddlijOrderNo.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.ddlijOrderNo.AutoCompletion = True
        Me.ddlijOrderNo.AutoDropDown = True
        Me.ddlijOrderNo.AutoSelect = True
        Me.ddlijOrderNo.Caption = ""
        Me.ddlijOrderNo.CaptionHeight = 17
        Me.ddlijOrderNo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ddlijOrderNo.ColumnCaptionHeight = 17
        Me.ddlijOrderNo.ColumnFooterHeight = 17
        Me.ddlijOrderNo.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.ddlijOrderNo.EditorBackColor = System.Drawing.SystemColors.Window
        Me.ddlijOrderNo.EditorFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ddlijOrderNo.EditorForeColor = System.Drawing.SystemColors.WindowText
        Me.ddlijOrderNo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ddlijOrderNo.Images.Add(CType(resources.GetObject("ddlijOrderNo.Images"), System.Drawing.Image))
        Me.ddlijOrderNo.ItemHeight = 15
        Me.ddlijOrderNo.Location = New System.Drawing.Point(72, 24)
        Me.ddlijOrderNo.MatchEntryTimeout = CType(2000, Long)
        Me.ddlijOrderNo.MaxDropDownItems = CType(5, Short)
        Me.ddlijOrderNo.MaxLength = 32767
        Me.ddlijOrderNo.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.ddlijOrderNo.Name = "ddlijOrderNo"
        Me.ddlijOrderNo.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.ddlijOrderNo.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.ddlijOrderNo.Size = New System.Drawing.Size(311, 21)
        Me.ddlijOrderNo.TabIndex = 1
        Me.ddlijOrderNo.PropBag = resources.GetString("ddlijOrderNo.PropBag")
        '
        'txtijOrderDate
        '
        Me.txtijOrderDate.AllowSpinLoop = False
        Me.txtijOrderDate.Calendar.DayNameLength = 1
        CType(Me.txtijOrderDate, C1.Win.C1Input.C1TextBox).DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        CType(Me.txtijOrderDate, C1.Win.C1Input.C1TextBox).DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        CType(Me.txtijOrderDate, C1.Win.C1Input.C1TextBox).EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        CType(Me.txtijOrderDate, C1.Win.C1Input.C1TextBox).EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.txtijOrderDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtijOrderDate.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.txtijOrderDate.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.txtijOrderDate.ImageTransparentColor = System.Drawing.Color.Empty
        Me.txtijOrderDate.Location = New System.Drawing.Point(465, 24)
        Me.txtijOrderDate.Name = "txtijOrderDate"
        Me.txtijOrderDate.Size = New System.Drawing.Size(127, 19)
        Me.txtijOrderDate.TabIndex = 2
        CType(Me.txtijOrderDate, C1.Win.C1Input.C1TextBox).Tag = Nothing
        '
        'lblijOrderNo
        '
        Me.lblijOrderNo.BackColor = System.Drawing.Color.AntiqueWhite
        Me.lblijOrderNo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblijOrderNo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblijOrderNo.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblijOrderNo.Location = New System.Drawing.Point(10, 24)
        Me.lblijOrderNo.Name = "lblijOrderNo"
        Me.lblijOrderNo.Size = New System.Drawing.Size(62, 20)
        Me.lblijOrderNo.TabIndex = 178
        Me.lblijOrderNo.Text = "Order No"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.AntiqueWhite
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label7.Location = New System.Drawing.Point(701, 677)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(140, 20)
        Me.Label7.TabIndex = 264
        Me.Label7.Text = "Service Tax"
        Me.Label7.Visible = False
        '
        'txtijExciseTotal
        '
        Me.txtijExciseTotal.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtijExciseTotal.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtijExciseTotal.Location = New System.Drawing.Point(836, 681)
        Me.txtijExciseTotal.Name = "txtijExciseTotal"
        Me.txtijExciseTotal.Size = New System.Drawing.Size(158, 21)
        Me.txtijExciseTotal.TabIndex = 15
        Me.txtijExciseTotal.Visible = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.AntiqueWhite
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label3.Location = New System.Drawing.Point(696, 681)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(140, 20)
        Me.Label3.TabIndex = 256
        Me.Label3.Text = "Excise Duty"
        Me.Label3.Visible = False
        '
        'txtijIDDate
        '
        Me.txtijIDDate.AllowSpinLoop = False
        Me.txtijIDDate.Calendar.DayNameLength = 1
        CType(Me.txtijIDDate, C1.Win.C1Input.C1TextBox).DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        CType(Me.txtijIDDate, C1.Win.C1Input.C1TextBox).DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        CType(Me.txtijIDDate, C1.Win.C1Input.C1TextBox).EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        CType(Me.txtijIDDate, C1.Win.C1Input.C1TextBox).EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.txtijIDDate.Enabled = False
        Me.txtijIDDate.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.txtijIDDate.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.txtijIDDate.ImageTransparentColor = System.Drawing.Color.Empty
        Me.txtijIDDate.Location = New System.Drawing.Point(419, 204)
        Me.txtijIDDate.Name = "txtijIDDate"
        Me.txtijIDDate.Size = New System.Drawing.Size(158, 18)
        Me.txtijIDDate.TabIndex = 30
        CType(Me.txtijIDDate, C1.Win.C1Input.C1TextBox).Tag = Nothing
        Me.txtijIDDate.Visible = False
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.AntiqueWhite
        Me.Label19.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label19.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label19.Location = New System.Drawing.Point(307, 204)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(112, 20)
        Me.Label19.TabIndex = 285
        Me.Label19.Text = "IJ Date"
        Me.Label19.Visible = False
        '
        'lblVoucherType
        '
        Me.lblVoucherType.BackColor = System.Drawing.Color.LightSkyBlue
        Me.lblVoucherType.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVoucherType.Location = New System.Drawing.Point(13, 1)
        Me.lblVoucherType.Name = "lblVoucherType"
        Me.lblVoucherType.Size = New System.Drawing.Size(989, 20)
        Me.lblVoucherType.TabIndex = 158
        Me.lblVoucherType.Text = "Invoice Journal"
        Me.lblVoucherType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.AntiqueWhite
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label13.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label13.Location = New System.Drawing.Point(551, 103)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(81, 21)
        Me.Label13.TabIndex = 477
        '
        'TextBox1
        '
        Me.TextBox1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox1.Enabled = False
        Me.TextBox1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(630, 123)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(130, 21)
        Me.TextBox1.TabIndex = 478
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.AntiqueWhite
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label11.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label11.Location = New System.Drawing.Point(551, 123)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(81, 21)
        Me.Label11.TabIndex = 476
        '
        'lblijVATTotal
        '
        Me.lblijVATTotal.BackColor = System.Drawing.Color.AntiqueWhite
        Me.lblijVATTotal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblijVATTotal.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblijVATTotal.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblijVATTotal.Location = New System.Drawing.Point(824, 83)
        Me.lblijVATTotal.Name = "lblijVATTotal"
        Me.lblijVATTotal.Size = New System.Drawing.Size(52, 20)
        Me.lblijVATTotal.TabIndex = 459
        Me.lblijVATTotal.Text = "CGST"
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.LightSkyBlue
        Me.Panel6.Controls.Add(Me.txtijDateOld)
        Me.Panel6.Controls.Add(Me.txtCheckedDate)
        Me.Panel6.Controls.Add(Me.cmdRefresh)
        Me.Panel6.Controls.Add(Me.cmdReturn)
        Me.Panel6.Controls.Add(Me.cmdCancel)
        Me.Panel6.Controls.Add(Me.cmdDelete)
        Me.Panel6.Controls.Add(Me.cmdSave)
        Me.Panel6.Controls.Add(Me.cmdLocate)
        Me.Panel6.Controls.Add(Me.TDDPrint)
        Me.Panel6.Controls.Add(Me.TDDExcise)
        Me.Panel6.Controls.Add(Me.TDDCSTVAT)
        Me.Panel6.Controls.Add(Me.TDDItemName)
        Me.Panel6.Controls.Add(Me.PictureBox1)
        Me.Panel6.Controls.Add(Me.Label9)
        Me.Panel6.Location = New System.Drawing.Point(-1, 678)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1014, 28)
        Me.Panel6.TabIndex = 202
        '
        'txtijDateOld
        '
        Me.txtijDateOld.AllowSpinLoop = False
        Me.txtijDateOld.Calendar.DayNameLength = 1
        CType(Me.txtijDateOld, C1.Win.C1Input.C1TextBox).DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        CType(Me.txtijDateOld, C1.Win.C1Input.C1TextBox).DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        CType(Me.txtijDateOld, C1.Win.C1Input.C1TextBox).EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        CType(Me.txtijDateOld, C1.Win.C1Input.C1TextBox).EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.txtijDateOld.Enabled = False
        Me.txtijDateOld.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtijDateOld.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.txtijDateOld.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.txtijDateOld.ImageTransparentColor = System.Drawing.Color.Empty
        Me.txtijDateOld.Location = New System.Drawing.Point(784, 4)
        Me.txtijDateOld.Name = "txtijDateOld"
        Me.txtijDateOld.Size = New System.Drawing.Size(39, 19)
        Me.txtijDateOld.TabIndex = 444
        CType(Me.txtijDateOld, C1.Win.C1Input.C1TextBox).Tag = Nothing
        Me.txtijDateOld.Visible = False
        '
        'txtCheckedDate
        '
        Me.txtCheckedDate.AllowSpinLoop = False
        Me.txtCheckedDate.Calendar.DayNameLength = 1
        CType(Me.txtCheckedDate, C1.Win.C1Input.C1TextBox).DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        CType(Me.txtCheckedDate, C1.Win.C1Input.C1TextBox).DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        CType(Me.txtCheckedDate, C1.Win.C1Input.C1TextBox).EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        CType(Me.txtCheckedDate, C1.Win.C1Input.C1TextBox).EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.txtCheckedDate.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.txtCheckedDate.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.txtCheckedDate.ImageTransparentColor = System.Drawing.Color.Empty
        Me.txtCheckedDate.Location = New System.Drawing.Point(931, 7)
        Me.txtCheckedDate.Name = "txtCheckedDate"
        Me.txtCheckedDate.Size = New System.Drawing.Size(44, 18)
        Me.txtCheckedDate.TabIndex = 443
        CType(Me.txtCheckedDate, C1.Win.C1Input.C1TextBox).Tag = Nothing
        Me.txtCheckedDate.Visible = False
        '
        'cmdRefresh
        '
        Me.cmdRefresh.Location = New System.Drawing.Point(406, 2)
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.Size = New System.Drawing.Size(62, 23)
        Me.cmdRefresh.TabIndex = 32
        Me.cmdRefresh.Text = "Refresh"
        Me.cmdRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdRefresh.UseVisualStyleBackColor = True
        '
        'cmdReturn
        '
        Me.cmdReturn.Location = New System.Drawing.Point(341, 2)
        Me.cmdReturn.Name = "cmdReturn"
        Me.cmdReturn.Size = New System.Drawing.Size(62, 23)
        Me.cmdReturn.TabIndex = 31
        Me.cmdReturn.Text = "Return"
        Me.cmdReturn.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdReturn.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(276, 2)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(62, 23)
        Me.cmdCancel.TabIndex = 30
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdDelete
        '
        Me.cmdDelete.Location = New System.Drawing.Point(149, 2)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(62, 23)
        Me.cmdDelete.TabIndex = 29
        Me.cmdDelete.Text = "Delete"
        Me.cmdDelete.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(213, 2)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(62, 23)
        Me.cmdSave.TabIndex = 27
        Me.cmdSave.Text = "Save"
        Me.cmdSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdLocate
        '
        Me.cmdLocate.Location = New System.Drawing.Point(84, 2)
        Me.cmdLocate.Name = "cmdLocate"
        Me.cmdLocate.Size = New System.Drawing.Size(62, 23)
        Me.cmdLocate.TabIndex = 28
        Me.cmdLocate.Text = "Locate"
        Me.cmdLocate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdLocate.UseVisualStyleBackColor = True
        '
        'TDDPrint
        '
        Me.TDDPrint.AllowColMove = True
        Me.TDDPrint.AllowColSelect = True
        Me.TDDPrint.AllowRowSizing = CType(1, C1.Win.C1TrueDBGrid.RowSizingEnum)
        Me.TDDPrint.AlternatingRows = False
        Me.TDDPrint.BackColor = System.Drawing.Color.White
        Me.TDDPrint.CaptionStyle = Style191
        Me.TDDPrint.ColumnCaptionHeight = 17
        Me.TDDPrint.ColumnFooterHeight = 17
        Me.TDDPrint.ColumnSelectorStyle = Style192
        Me.TDDPrint.EvenRowStyle = Style193
        Me.TDDPrint.FetchRowStyles = False
        Me.TDDPrint.FooterStyle = Style194
        Me.TDDPrint.HeadingStyle = Style195
        Me.TDDPrint.HighLightRowStyle = Style196
        Me.TDDPrint.Images.Add(CType(resources.GetObject("TDDPrint.Images"), System.Drawing.Image))
        Me.TDDPrint.Location = New System.Drawing.Point(175, 2)
        Me.TDDPrint.Name = "TDDPrint"
        Me.TDDPrint.OddRowStyle = Style197
        Me.TDDPrint.PropBag = resources.GetString("TDDPrint.PropBag")
        Me.TDDPrint.RecordSelectorStyle = Style198
        Me.TDDPrint.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.TDDPrint.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.TDDPrint.RowSelectorStyle = Style199
        Me.TDDPrint.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.TDDPrint.ScrollTips = False
        Me.TDDPrint.Size = New System.Drawing.Size(26, 23)
        Me.TDDPrint.Style = Style200
        Me.TDDPrint.TabIndex = 290
        Me.TDDPrint.Text = "C1TrueDBDropdown1"
        Me.TDDPrint.UseCompatibleTextRendering = False
        Me.TDDPrint.Visible = False
        '
        'TDDExcise
        '
        Me.TDDExcise.AllowColMove = True
        Me.TDDExcise.AllowColSelect = True
        Me.TDDExcise.AllowRowSizing = CType(1, C1.Win.C1TrueDBGrid.RowSizingEnum)
        Me.TDDExcise.AlternatingRows = False
        Me.TDDExcise.BackColor = System.Drawing.Color.White
        Me.TDDExcise.CaptionStyle = Style201
        Me.TDDExcise.ColumnCaptionHeight = 17
        Me.TDDExcise.ColumnFooterHeight = 17
        Me.TDDExcise.ColumnSelectorStyle = Style202
        Me.TDDExcise.EvenRowStyle = Style203
        Me.TDDExcise.FetchRowStyles = False
        Me.TDDExcise.FooterStyle = Style204
        Me.TDDExcise.HeadingStyle = Style205
        Me.TDDExcise.HighLightRowStyle = Style206
        Me.TDDExcise.Images.Add(CType(resources.GetObject("TDDExcise.Images"), System.Drawing.Image))
        Me.TDDExcise.Location = New System.Drawing.Point(155, 2)
        Me.TDDExcise.Name = "TDDExcise"
        Me.TDDExcise.OddRowStyle = Style207
        Me.TDDExcise.PropBag = resources.GetString("TDDExcise.PropBag")
        Me.TDDExcise.RecordSelectorStyle = Style208
        Me.TDDExcise.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.TDDExcise.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.TDDExcise.RowSelectorStyle = Style209
        Me.TDDExcise.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.TDDExcise.ScrollTips = False
        Me.TDDExcise.Size = New System.Drawing.Size(26, 23)
        Me.TDDExcise.Style = Style210
        Me.TDDExcise.TabIndex = 289
        Me.TDDExcise.Text = "C1TrueDBDropdown1"
        Me.TDDExcise.UseCompatibleTextRendering = False
        Me.TDDExcise.Visible = False
        '
        'TDDCSTVAT
        '
        Me.TDDCSTVAT.AllowColMove = True
        Me.TDDCSTVAT.AllowColSelect = True
        Me.TDDCSTVAT.AllowRowSizing = CType(1, C1.Win.C1TrueDBGrid.RowSizingEnum)
        Me.TDDCSTVAT.AlternatingRows = False
        Me.TDDCSTVAT.BackColor = System.Drawing.Color.White
        Me.TDDCSTVAT.CaptionStyle = Style211
        Me.TDDCSTVAT.ColumnCaptionHeight = 17
        Me.TDDCSTVAT.ColumnFooterHeight = 17
        Me.TDDCSTVAT.ColumnSelectorStyle = Style212
        Me.TDDCSTVAT.EvenRowStyle = Style213
        Me.TDDCSTVAT.FetchRowStyles = False
        Me.TDDCSTVAT.FooterStyle = Style214
        Me.TDDCSTVAT.HeadingStyle = Style215
        Me.TDDCSTVAT.HighLightRowStyle = Style216
        Me.TDDCSTVAT.Images.Add(CType(resources.GetObject("TDDCSTVAT.Images"), System.Drawing.Image))
        Me.TDDCSTVAT.Location = New System.Drawing.Point(132, 2)
        Me.TDDCSTVAT.Name = "TDDCSTVAT"
        Me.TDDCSTVAT.OddRowStyle = Style217
        Me.TDDCSTVAT.PropBag = resources.GetString("TDDCSTVAT.PropBag")
        Me.TDDCSTVAT.RecordSelectorStyle = Style218
        Me.TDDCSTVAT.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.TDDCSTVAT.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.TDDCSTVAT.RowSelectorStyle = Style219
        Me.TDDCSTVAT.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.TDDCSTVAT.ScrollTips = False
        Me.TDDCSTVAT.Size = New System.Drawing.Size(26, 23)
        Me.TDDCSTVAT.Style = Style220
        Me.TDDCSTVAT.TabIndex = 288
        Me.TDDCSTVAT.Text = "C1TrueDBDropdown1"
        Me.TDDCSTVAT.UseCompatibleTextRendering = False
        Me.TDDCSTVAT.Visible = False
        '
        'TDDItemName
        '
        Me.TDDItemName.AllowColMove = True
        Me.TDDItemName.AllowColSelect = True
        Me.TDDItemName.AllowRowSizing = CType(1, C1.Win.C1TrueDBGrid.RowSizingEnum)
        Me.TDDItemName.AlternatingRows = False
        Me.TDDItemName.BackColor = System.Drawing.Color.White
        Me.TDDItemName.CaptionStyle = Style221
        Me.TDDItemName.ColumnCaptionHeight = 17
        Me.TDDItemName.ColumnFooterHeight = 17
        Me.TDDItemName.ColumnSelectorStyle = Style222
        Me.TDDItemName.EvenRowStyle = Style223
        Me.TDDItemName.FetchRowStyles = False
        Me.TDDItemName.FooterStyle = Style224
        Me.TDDItemName.HeadingStyle = Style225
        Me.TDDItemName.HighLightRowStyle = Style226
        Me.TDDItemName.Images.Add(CType(resources.GetObject("TDDItemName.Images"), System.Drawing.Image))
        Me.TDDItemName.Location = New System.Drawing.Point(103, 1)
        Me.TDDItemName.Name = "TDDItemName"
        Me.TDDItemName.OddRowStyle = Style227
        Me.TDDItemName.PropBag = resources.GetString("TDDItemName.PropBag")
        Me.TDDItemName.RecordSelectorStyle = Style228
        Me.TDDItemName.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.TDDItemName.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.TDDItemName.RowSelectorStyle = Style229
        Me.TDDItemName.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.TDDItemName.ScrollTips = False
        Me.TDDItemName.Size = New System.Drawing.Size(26, 23)
        Me.TDDItemName.Style = Style230
        Me.TDDItemName.TabIndex = 287
        Me.TDDItemName.Text = "C1TrueDBDropdown1"
        Me.TDDItemName.UseCompatibleTextRendering = False
        Me.TDDItemName.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.AntiqueWhite
        Me.PictureBox1.Location = New System.Drawing.Point(8, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(17, 17)
        Me.PictureBox1.TabIndex = 169
        Me.PictureBox1.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(23, 3)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(50, 13)
        Me.Label9.TabIndex = 170
        Me.Label9.Text = "Required"
        '
        'trnInvoiceJournal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1013, 703)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "trnInvoiceJournal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Invoice Jurnal"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.txtijReceiptDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ddlInvoiceJurnal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtijTrnIDDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPassedDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ddlijPartyName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtijPartyBillDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ddlijPartyCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtijDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ddlijType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.BodySTaxStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TDDCountryDet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TDDCoinStamp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BodyDDCostCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BodyDDCostName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TDDCurrencyDet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TDDItemNameDet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TDDItemCodeDet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrueDBGridItemDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TDDSaleType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TDDSaleTypeDedn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BodyUnit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BodyItemName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BodyItemCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BodyDCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BodySlCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BodyLCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BodyDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BodySubLedger, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BodyLedger, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrueDBGridBody, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ddlijOrderNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtijOrderDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtijIDDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        CType(Me.txtijDateOld, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCheckedDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TDDPrint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TDDExcise, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TDDCSTVAT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TDDItemName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
