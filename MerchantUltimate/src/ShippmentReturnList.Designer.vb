Partial Class ShippmentReturnList
    Inherits Telerik.WinControls.UI.RadForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim RadListDataItem28 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem29 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem30 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem31 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem32 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem33 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem34 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem35 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem36 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem37 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem38 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem39 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem40 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem41 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem42 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem43 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem44 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem45 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem46 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem47 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem48 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem49 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem50 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem51 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem52 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem53 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem54 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem55 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem56 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem57 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem58 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem59 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem60 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem61 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem62 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem63 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem64 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem65 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem66 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem67 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem68 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem69 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem70 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem71 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem72 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem73 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem74 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem75 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem76 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem77 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem78 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem79 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem80 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem81 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem82 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem83 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem84 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem85 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem86 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem87 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem88 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem89 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem90 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem91 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem92 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem93 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem94 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem95 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem96 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem97 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem98 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem99 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem100 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem101 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem102 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem103 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem104 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem105 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem106 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem107 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem108 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem109 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem110 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem111 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem112 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem113 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem114 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem115 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem116 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem117 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem118 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem119 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem120 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem121 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem122 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem123 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem124 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem125 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem126 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem127 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem128 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem129 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem130 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem131 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem132 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem133 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem134 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem135 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem136 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem137 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem138 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem139 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem140 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem141 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem142 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem143 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem144 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem145 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem146 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem147 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem148 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem149 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem150 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem151 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem152 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem153 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem154 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem155 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem156 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem157 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem158 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem159 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem160 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem161 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem162 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem163 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem164 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem165 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem166 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem167 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem168 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem169 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem170 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem171 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem172 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem173 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem174 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem175 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem176 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem177 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem178 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem179 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem180 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem181 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem182 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem183 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem184 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem185 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem186 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem187 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem188 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem189 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem190 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem191 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem192 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem193 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem194 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem195 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem196 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem197 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem198 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem199 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem200 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem201 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem202 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem203 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem204 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem205 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem206 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem207 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem208 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem209 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem210 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem211 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem212 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem213 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem214 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem215 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem216 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem217 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem218 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem219 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem220 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem221 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem222 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem223 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem224 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem225 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem226 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem227 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ShippmentReturnList))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DataGridViewSrEnvios = New System.Windows.Forms.DataGridView()
        Me.chk = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.provider = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.service_level_name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.days = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.total_pricing = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.id_rate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.cbototalguias = New Telerik.WinControls.UI.RadDropDownList()
        Me.SourceLbl = New Telerik.WinControls.UI.RadLabel()
        Me.ProductIdLbl = New Telerik.WinControls.UI.RadLabel()
        Me.WarehouseIdLbl = New Telerik.WinControls.UI.RadLabel()
        Me.SaleOrderIdLbl = New Telerik.WinControls.UI.RadLabel()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.btnCreateLabel = New Telerik.WinControls.UI.RadButton()
        Me.Button1 = New Telerik.WinControls.UI.RadButton()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridViewSrEnvios, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbototalguias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SourceLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProductIdLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WarehouseIdLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SaleOrderIdLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCreateLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.DataGridViewSrEnvios)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 47)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(544, 181)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Resultados: 0"
        '
        'DataGridViewSrEnvios
        '
        Me.DataGridViewSrEnvios.AllowUserToAddRows = False
        Me.DataGridViewSrEnvios.AllowUserToDeleteRows = False
        Me.DataGridViewSrEnvios.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewSrEnvios.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.chk, Me.provider, Me.service_level_name, Me.days, Me.total_pricing, Me.id_rate})
        Me.DataGridViewSrEnvios.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewSrEnvios.Location = New System.Drawing.Point(3, 18)
        Me.DataGridViewSrEnvios.Name = "DataGridViewSrEnvios"
        Me.DataGridViewSrEnvios.RowHeadersWidth = 51
        Me.DataGridViewSrEnvios.Size = New System.Drawing.Size(538, 160)
        Me.DataGridViewSrEnvios.TabIndex = 0
        '
        'chk
        '
        Me.chk.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.chk.HeaderText = "chk"
        Me.chk.MinimumWidth = 6
        Me.chk.Name = "chk"
        Me.chk.Width = 31
        '
        'provider
        '
        Me.provider.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.provider.HeaderText = "Proveedor"
        Me.provider.MinimumWidth = 6
        Me.provider.Name = "provider"
        Me.provider.ReadOnly = True
        Me.provider.Width = 84
        '
        'service_level_name
        '
        Me.service_level_name.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.service_level_name.HeaderText = "Servicio"
        Me.service_level_name.MinimumWidth = 6
        Me.service_level_name.Name = "service_level_name"
        Me.service_level_name.ReadOnly = True
        Me.service_level_name.Width = 71
        '
        'days
        '
        Me.days.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.days.HeaderText = "Dias"
        Me.days.MinimumWidth = 6
        Me.days.Name = "days"
        Me.days.ReadOnly = True
        Me.days.Width = 54
        '
        'total_pricing
        '
        Me.total_pricing.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.total_pricing.HeaderText = "Importe"
        Me.total_pricing.MinimumWidth = 6
        Me.total_pricing.Name = "total_pricing"
        Me.total_pricing.ReadOnly = True
        Me.total_pricing.Width = 72
        '
        'id_rate
        '
        Me.id_rate.HeaderText = "id_rate"
        Me.id_rate.MinimumWidth = 6
        Me.id_rate.Name = "id_rate"
        Me.id_rate.ReadOnly = True
        Me.id_rate.Width = 125
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadLabel1)
        Me.GroupBox1.Controls.Add(Me.cbototalguias)
        Me.GroupBox1.Controls.Add(Me.SourceLbl)
        Me.GroupBox1.Controls.Add(Me.ProductIdLbl)
        Me.GroupBox1.Controls.Add(Me.WarehouseIdLbl)
        Me.GroupBox1.Controls.Add(Me.SaleOrderIdLbl)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.btnCreateLabel)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(544, 47)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'RadLabel1
        '
        Me.RadLabel1.Location = New System.Drawing.Point(244, 15)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(70, 18)
        Me.RadLabel1.TabIndex = 9
        Me.RadLabel1.Text = "Total a Crear"
        '
        'cbototalguias
        '
        Me.cbototalguias.DropDownAnimationEnabled = True
        Me.cbototalguias.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem28.Text = "1"
        RadListDataItem29.Text = "2"
        RadListDataItem30.Text = "3"
        RadListDataItem31.Text = "4"
        RadListDataItem32.Text = "5"
        RadListDataItem33.Text = "6"
        RadListDataItem34.Text = "7"
        RadListDataItem35.Text = "8"
        RadListDataItem36.Text = "9"
        RadListDataItem37.Text = "10"
        RadListDataItem38.Text = "11"
        RadListDataItem39.Text = "12"
        RadListDataItem40.Text = "13"
        RadListDataItem41.Text = "14"
        RadListDataItem42.Text = "15"
        RadListDataItem43.Text = "16"
        RadListDataItem44.Text = "17"
        RadListDataItem45.Text = "18"
        RadListDataItem46.Text = "19"
        RadListDataItem47.Text = "20"
        RadListDataItem48.Text = "21"
        RadListDataItem49.Text = "22"
        RadListDataItem50.Text = "23"
        RadListDataItem51.Text = "24"
        RadListDataItem52.Text = "25"
        RadListDataItem53.Text = "26"
        RadListDataItem54.Text = "27"
        RadListDataItem55.Text = "28"
        RadListDataItem56.Text = "29"
        RadListDataItem57.Text = "30"
        RadListDataItem58.Text = "31"
        RadListDataItem59.Text = "32"
        RadListDataItem60.Text = "33"
        RadListDataItem61.Text = "34"
        RadListDataItem62.Text = "35"
        RadListDataItem63.Text = "36"
        RadListDataItem64.Text = "37"
        RadListDataItem65.Text = "38"
        RadListDataItem66.Text = "39"
        RadListDataItem67.Text = "40"
        RadListDataItem68.Text = "41"
        RadListDataItem69.Text = "42"
        RadListDataItem70.Text = "43"
        RadListDataItem71.Text = "44"
        RadListDataItem72.Text = "45"
        RadListDataItem73.Text = "46"
        RadListDataItem74.Text = "47"
        RadListDataItem75.Text = "48"
        RadListDataItem76.Text = "49"
        RadListDataItem77.Text = "50"
        RadListDataItem78.Text = "51"
        RadListDataItem79.Text = "52"
        RadListDataItem80.Text = "53"
        RadListDataItem81.Text = "54"
        RadListDataItem82.Text = "55"
        RadListDataItem83.Text = "56"
        RadListDataItem84.Text = "57"
        RadListDataItem85.Text = "58"
        RadListDataItem86.Text = "59"
        RadListDataItem87.Text = "60"
        RadListDataItem88.Text = "61"
        RadListDataItem89.Text = "62"
        RadListDataItem90.Text = "63"
        RadListDataItem91.Text = "64"
        RadListDataItem92.Text = "65"
        RadListDataItem93.Text = "66"
        RadListDataItem94.Text = "67"
        RadListDataItem95.Text = "68"
        RadListDataItem96.Text = "69"
        RadListDataItem97.Text = "70"
        RadListDataItem98.Text = "71"
        RadListDataItem99.Text = "72"
        RadListDataItem100.Text = "73"
        RadListDataItem101.Text = "74"
        RadListDataItem102.Text = "75"
        RadListDataItem103.Text = "76"
        RadListDataItem104.Text = "77"
        RadListDataItem105.Text = "78"
        RadListDataItem106.Text = "79"
        RadListDataItem107.Text = "80"
        RadListDataItem108.Text = "81"
        RadListDataItem109.Text = "82"
        RadListDataItem110.Text = "83"
        RadListDataItem111.Text = "84"
        RadListDataItem112.Text = "85"
        RadListDataItem113.Text = "86"
        RadListDataItem114.Text = "87"
        RadListDataItem115.Text = "88"
        RadListDataItem116.Text = "89"
        RadListDataItem117.Text = "90"
        RadListDataItem118.Text = "91"
        RadListDataItem119.Text = "92"
        RadListDataItem120.Text = "93"
        RadListDataItem121.Text = "94"
        RadListDataItem122.Text = "95"
        RadListDataItem123.Text = "96"
        RadListDataItem124.Text = "97"
        RadListDataItem125.Text = "98"
        RadListDataItem126.Text = "99"
        RadListDataItem127.Text = "100"
        RadListDataItem128.Text = "101"
        RadListDataItem129.Text = "102"
        RadListDataItem130.Text = "103"
        RadListDataItem131.Text = "104"
        RadListDataItem132.Text = "105"
        RadListDataItem133.Text = "106"
        RadListDataItem134.Text = "107"
        RadListDataItem135.Text = "108"
        RadListDataItem136.Text = "109"
        RadListDataItem137.Text = "110"
        RadListDataItem138.Text = "111"
        RadListDataItem139.Text = "112"
        RadListDataItem140.Text = "113"
        RadListDataItem141.Text = "114"
        RadListDataItem142.Text = "115"
        RadListDataItem143.Text = "116"
        RadListDataItem144.Text = "117"
        RadListDataItem145.Text = "118"
        RadListDataItem146.Text = "119"
        RadListDataItem147.Text = "120"
        RadListDataItem148.Text = "121"
        RadListDataItem149.Text = "122"
        RadListDataItem150.Text = "123"
        RadListDataItem151.Text = "124"
        RadListDataItem152.Text = "125"
        RadListDataItem153.Text = "126"
        RadListDataItem154.Text = "127"
        RadListDataItem155.Text = "128"
        RadListDataItem156.Text = "129"
        RadListDataItem157.Text = "130"
        RadListDataItem158.Text = "131"
        RadListDataItem159.Text = "132"
        RadListDataItem160.Text = "133"
        RadListDataItem161.Text = "134"
        RadListDataItem162.Text = "135"
        RadListDataItem163.Text = "136"
        RadListDataItem164.Text = "137"
        RadListDataItem165.Text = "138"
        RadListDataItem166.Text = "139"
        RadListDataItem167.Text = "140"
        RadListDataItem168.Text = "141"
        RadListDataItem169.Text = "142"
        RadListDataItem170.Text = "143"
        RadListDataItem171.Text = "144"
        RadListDataItem172.Text = "145"
        RadListDataItem173.Text = "146"
        RadListDataItem174.Text = "147"
        RadListDataItem175.Text = "148"
        RadListDataItem176.Text = "149"
        RadListDataItem177.Text = "150"
        RadListDataItem178.Text = "151"
        RadListDataItem179.Text = "152"
        RadListDataItem180.Text = "153"
        RadListDataItem181.Text = "154"
        RadListDataItem182.Text = "155"
        RadListDataItem183.Text = "156"
        RadListDataItem184.Text = "157"
        RadListDataItem185.Text = "158"
        RadListDataItem186.Text = "159"
        RadListDataItem187.Text = "160"
        RadListDataItem188.Text = "161"
        RadListDataItem189.Text = "162"
        RadListDataItem190.Text = "163"
        RadListDataItem191.Text = "164"
        RadListDataItem192.Text = "165"
        RadListDataItem193.Text = "166"
        RadListDataItem194.Text = "167"
        RadListDataItem195.Text = "168"
        RadListDataItem196.Text = "169"
        RadListDataItem197.Text = "170"
        RadListDataItem198.Text = "171"
        RadListDataItem199.Text = "172"
        RadListDataItem200.Text = "173"
        RadListDataItem201.Text = "174"
        RadListDataItem202.Text = "175"
        RadListDataItem203.Text = "176"
        RadListDataItem204.Text = "177"
        RadListDataItem205.Text = "178"
        RadListDataItem206.Text = "179"
        RadListDataItem207.Text = "180"
        RadListDataItem208.Text = "181"
        RadListDataItem209.Text = "182"
        RadListDataItem210.Text = "183"
        RadListDataItem211.Text = "184"
        RadListDataItem212.Text = "185"
        RadListDataItem213.Text = "186"
        RadListDataItem214.Text = "187"
        RadListDataItem215.Text = "188"
        RadListDataItem216.Text = "189"
        RadListDataItem217.Text = "190"
        RadListDataItem218.Text = "191"
        RadListDataItem219.Text = "192"
        RadListDataItem220.Text = "193"
        RadListDataItem221.Text = "194"
        RadListDataItem222.Text = "195"
        RadListDataItem223.Text = "196"
        RadListDataItem224.Text = "197"
        RadListDataItem225.Text = "198"
        RadListDataItem226.Text = "199"
        RadListDataItem227.Text = "200"
        Me.cbototalguias.Items.Add(RadListDataItem28)
        Me.cbototalguias.Items.Add(RadListDataItem29)
        Me.cbototalguias.Items.Add(RadListDataItem30)
        Me.cbototalguias.Items.Add(RadListDataItem31)
        Me.cbototalguias.Items.Add(RadListDataItem32)
        Me.cbototalguias.Items.Add(RadListDataItem33)
        Me.cbototalguias.Items.Add(RadListDataItem34)
        Me.cbototalguias.Items.Add(RadListDataItem35)
        Me.cbototalguias.Items.Add(RadListDataItem36)
        Me.cbototalguias.Items.Add(RadListDataItem37)
        Me.cbototalguias.Items.Add(RadListDataItem38)
        Me.cbototalguias.Items.Add(RadListDataItem39)
        Me.cbototalguias.Items.Add(RadListDataItem40)
        Me.cbototalguias.Items.Add(RadListDataItem41)
        Me.cbototalguias.Items.Add(RadListDataItem42)
        Me.cbototalguias.Items.Add(RadListDataItem43)
        Me.cbototalguias.Items.Add(RadListDataItem44)
        Me.cbototalguias.Items.Add(RadListDataItem45)
        Me.cbototalguias.Items.Add(RadListDataItem46)
        Me.cbototalguias.Items.Add(RadListDataItem47)
        Me.cbototalguias.Items.Add(RadListDataItem48)
        Me.cbototalguias.Items.Add(RadListDataItem49)
        Me.cbototalguias.Items.Add(RadListDataItem50)
        Me.cbototalguias.Items.Add(RadListDataItem51)
        Me.cbototalguias.Items.Add(RadListDataItem52)
        Me.cbototalguias.Items.Add(RadListDataItem53)
        Me.cbototalguias.Items.Add(RadListDataItem54)
        Me.cbototalguias.Items.Add(RadListDataItem55)
        Me.cbototalguias.Items.Add(RadListDataItem56)
        Me.cbototalguias.Items.Add(RadListDataItem57)
        Me.cbototalguias.Items.Add(RadListDataItem58)
        Me.cbototalguias.Items.Add(RadListDataItem59)
        Me.cbototalguias.Items.Add(RadListDataItem60)
        Me.cbototalguias.Items.Add(RadListDataItem61)
        Me.cbototalguias.Items.Add(RadListDataItem62)
        Me.cbototalguias.Items.Add(RadListDataItem63)
        Me.cbototalguias.Items.Add(RadListDataItem64)
        Me.cbototalguias.Items.Add(RadListDataItem65)
        Me.cbototalguias.Items.Add(RadListDataItem66)
        Me.cbototalguias.Items.Add(RadListDataItem67)
        Me.cbototalguias.Items.Add(RadListDataItem68)
        Me.cbototalguias.Items.Add(RadListDataItem69)
        Me.cbototalguias.Items.Add(RadListDataItem70)
        Me.cbototalguias.Items.Add(RadListDataItem71)
        Me.cbototalguias.Items.Add(RadListDataItem72)
        Me.cbototalguias.Items.Add(RadListDataItem73)
        Me.cbototalguias.Items.Add(RadListDataItem74)
        Me.cbototalguias.Items.Add(RadListDataItem75)
        Me.cbototalguias.Items.Add(RadListDataItem76)
        Me.cbototalguias.Items.Add(RadListDataItem77)
        Me.cbototalguias.Items.Add(RadListDataItem78)
        Me.cbototalguias.Items.Add(RadListDataItem79)
        Me.cbototalguias.Items.Add(RadListDataItem80)
        Me.cbototalguias.Items.Add(RadListDataItem81)
        Me.cbototalguias.Items.Add(RadListDataItem82)
        Me.cbototalguias.Items.Add(RadListDataItem83)
        Me.cbototalguias.Items.Add(RadListDataItem84)
        Me.cbototalguias.Items.Add(RadListDataItem85)
        Me.cbototalguias.Items.Add(RadListDataItem86)
        Me.cbototalguias.Items.Add(RadListDataItem87)
        Me.cbototalguias.Items.Add(RadListDataItem88)
        Me.cbototalguias.Items.Add(RadListDataItem89)
        Me.cbototalguias.Items.Add(RadListDataItem90)
        Me.cbototalguias.Items.Add(RadListDataItem91)
        Me.cbototalguias.Items.Add(RadListDataItem92)
        Me.cbototalguias.Items.Add(RadListDataItem93)
        Me.cbototalguias.Items.Add(RadListDataItem94)
        Me.cbototalguias.Items.Add(RadListDataItem95)
        Me.cbototalguias.Items.Add(RadListDataItem96)
        Me.cbototalguias.Items.Add(RadListDataItem97)
        Me.cbototalguias.Items.Add(RadListDataItem98)
        Me.cbototalguias.Items.Add(RadListDataItem99)
        Me.cbototalguias.Items.Add(RadListDataItem100)
        Me.cbototalguias.Items.Add(RadListDataItem101)
        Me.cbototalguias.Items.Add(RadListDataItem102)
        Me.cbototalguias.Items.Add(RadListDataItem103)
        Me.cbototalguias.Items.Add(RadListDataItem104)
        Me.cbototalguias.Items.Add(RadListDataItem105)
        Me.cbototalguias.Items.Add(RadListDataItem106)
        Me.cbototalguias.Items.Add(RadListDataItem107)
        Me.cbototalguias.Items.Add(RadListDataItem108)
        Me.cbototalguias.Items.Add(RadListDataItem109)
        Me.cbototalguias.Items.Add(RadListDataItem110)
        Me.cbototalguias.Items.Add(RadListDataItem111)
        Me.cbototalguias.Items.Add(RadListDataItem112)
        Me.cbototalguias.Items.Add(RadListDataItem113)
        Me.cbototalguias.Items.Add(RadListDataItem114)
        Me.cbototalguias.Items.Add(RadListDataItem115)
        Me.cbototalguias.Items.Add(RadListDataItem116)
        Me.cbototalguias.Items.Add(RadListDataItem117)
        Me.cbototalguias.Items.Add(RadListDataItem118)
        Me.cbototalguias.Items.Add(RadListDataItem119)
        Me.cbototalguias.Items.Add(RadListDataItem120)
        Me.cbototalguias.Items.Add(RadListDataItem121)
        Me.cbototalguias.Items.Add(RadListDataItem122)
        Me.cbototalguias.Items.Add(RadListDataItem123)
        Me.cbototalguias.Items.Add(RadListDataItem124)
        Me.cbototalguias.Items.Add(RadListDataItem125)
        Me.cbototalguias.Items.Add(RadListDataItem126)
        Me.cbototalguias.Items.Add(RadListDataItem127)
        Me.cbototalguias.Items.Add(RadListDataItem128)
        Me.cbototalguias.Items.Add(RadListDataItem129)
        Me.cbototalguias.Items.Add(RadListDataItem130)
        Me.cbototalguias.Items.Add(RadListDataItem131)
        Me.cbototalguias.Items.Add(RadListDataItem132)
        Me.cbototalguias.Items.Add(RadListDataItem133)
        Me.cbototalguias.Items.Add(RadListDataItem134)
        Me.cbototalguias.Items.Add(RadListDataItem135)
        Me.cbototalguias.Items.Add(RadListDataItem136)
        Me.cbototalguias.Items.Add(RadListDataItem137)
        Me.cbototalguias.Items.Add(RadListDataItem138)
        Me.cbototalguias.Items.Add(RadListDataItem139)
        Me.cbototalguias.Items.Add(RadListDataItem140)
        Me.cbototalguias.Items.Add(RadListDataItem141)
        Me.cbototalguias.Items.Add(RadListDataItem142)
        Me.cbototalguias.Items.Add(RadListDataItem143)
        Me.cbototalguias.Items.Add(RadListDataItem144)
        Me.cbototalguias.Items.Add(RadListDataItem145)
        Me.cbototalguias.Items.Add(RadListDataItem146)
        Me.cbototalguias.Items.Add(RadListDataItem147)
        Me.cbototalguias.Items.Add(RadListDataItem148)
        Me.cbototalguias.Items.Add(RadListDataItem149)
        Me.cbototalguias.Items.Add(RadListDataItem150)
        Me.cbototalguias.Items.Add(RadListDataItem151)
        Me.cbototalguias.Items.Add(RadListDataItem152)
        Me.cbototalguias.Items.Add(RadListDataItem153)
        Me.cbototalguias.Items.Add(RadListDataItem154)
        Me.cbototalguias.Items.Add(RadListDataItem155)
        Me.cbototalguias.Items.Add(RadListDataItem156)
        Me.cbototalguias.Items.Add(RadListDataItem157)
        Me.cbototalguias.Items.Add(RadListDataItem158)
        Me.cbototalguias.Items.Add(RadListDataItem159)
        Me.cbototalguias.Items.Add(RadListDataItem160)
        Me.cbototalguias.Items.Add(RadListDataItem161)
        Me.cbototalguias.Items.Add(RadListDataItem162)
        Me.cbototalguias.Items.Add(RadListDataItem163)
        Me.cbototalguias.Items.Add(RadListDataItem164)
        Me.cbototalguias.Items.Add(RadListDataItem165)
        Me.cbototalguias.Items.Add(RadListDataItem166)
        Me.cbototalguias.Items.Add(RadListDataItem167)
        Me.cbototalguias.Items.Add(RadListDataItem168)
        Me.cbototalguias.Items.Add(RadListDataItem169)
        Me.cbototalguias.Items.Add(RadListDataItem170)
        Me.cbototalguias.Items.Add(RadListDataItem171)
        Me.cbototalguias.Items.Add(RadListDataItem172)
        Me.cbototalguias.Items.Add(RadListDataItem173)
        Me.cbototalguias.Items.Add(RadListDataItem174)
        Me.cbototalguias.Items.Add(RadListDataItem175)
        Me.cbototalguias.Items.Add(RadListDataItem176)
        Me.cbototalguias.Items.Add(RadListDataItem177)
        Me.cbototalguias.Items.Add(RadListDataItem178)
        Me.cbototalguias.Items.Add(RadListDataItem179)
        Me.cbototalguias.Items.Add(RadListDataItem180)
        Me.cbototalguias.Items.Add(RadListDataItem181)
        Me.cbototalguias.Items.Add(RadListDataItem182)
        Me.cbototalguias.Items.Add(RadListDataItem183)
        Me.cbototalguias.Items.Add(RadListDataItem184)
        Me.cbototalguias.Items.Add(RadListDataItem185)
        Me.cbototalguias.Items.Add(RadListDataItem186)
        Me.cbototalguias.Items.Add(RadListDataItem187)
        Me.cbototalguias.Items.Add(RadListDataItem188)
        Me.cbototalguias.Items.Add(RadListDataItem189)
        Me.cbototalguias.Items.Add(RadListDataItem190)
        Me.cbototalguias.Items.Add(RadListDataItem191)
        Me.cbototalguias.Items.Add(RadListDataItem192)
        Me.cbototalguias.Items.Add(RadListDataItem193)
        Me.cbototalguias.Items.Add(RadListDataItem194)
        Me.cbototalguias.Items.Add(RadListDataItem195)
        Me.cbototalguias.Items.Add(RadListDataItem196)
        Me.cbototalguias.Items.Add(RadListDataItem197)
        Me.cbototalguias.Items.Add(RadListDataItem198)
        Me.cbototalguias.Items.Add(RadListDataItem199)
        Me.cbototalguias.Items.Add(RadListDataItem200)
        Me.cbototalguias.Items.Add(RadListDataItem201)
        Me.cbototalguias.Items.Add(RadListDataItem202)
        Me.cbototalguias.Items.Add(RadListDataItem203)
        Me.cbototalguias.Items.Add(RadListDataItem204)
        Me.cbototalguias.Items.Add(RadListDataItem205)
        Me.cbototalguias.Items.Add(RadListDataItem206)
        Me.cbototalguias.Items.Add(RadListDataItem207)
        Me.cbototalguias.Items.Add(RadListDataItem208)
        Me.cbototalguias.Items.Add(RadListDataItem209)
        Me.cbototalguias.Items.Add(RadListDataItem210)
        Me.cbototalguias.Items.Add(RadListDataItem211)
        Me.cbototalguias.Items.Add(RadListDataItem212)
        Me.cbototalguias.Items.Add(RadListDataItem213)
        Me.cbototalguias.Items.Add(RadListDataItem214)
        Me.cbototalguias.Items.Add(RadListDataItem215)
        Me.cbototalguias.Items.Add(RadListDataItem216)
        Me.cbototalguias.Items.Add(RadListDataItem217)
        Me.cbototalguias.Items.Add(RadListDataItem218)
        Me.cbototalguias.Items.Add(RadListDataItem219)
        Me.cbototalguias.Items.Add(RadListDataItem220)
        Me.cbototalguias.Items.Add(RadListDataItem221)
        Me.cbototalguias.Items.Add(RadListDataItem222)
        Me.cbototalguias.Items.Add(RadListDataItem223)
        Me.cbototalguias.Items.Add(RadListDataItem224)
        Me.cbototalguias.Items.Add(RadListDataItem225)
        Me.cbototalguias.Items.Add(RadListDataItem226)
        Me.cbototalguias.Items.Add(RadListDataItem227)
        Me.cbototalguias.Location = New System.Drawing.Point(319, 14)
        Me.cbototalguias.Name = "cbototalguias"
        Me.cbototalguias.Size = New System.Drawing.Size(51, 20)
        Me.cbototalguias.TabIndex = 10
        '
        'SourceLbl
        '
        Me.SourceLbl.Location = New System.Drawing.Point(204, 17)
        Me.SourceLbl.Name = "SourceLbl"
        Me.SourceLbl.Size = New System.Drawing.Size(12, 18)
        Me.SourceLbl.TabIndex = 7
        Me.SourceLbl.Text = "0"
        Me.SourceLbl.Visible = False
        '
        'ProductIdLbl
        '
        Me.ProductIdLbl.Location = New System.Drawing.Point(129, 17)
        Me.ProductIdLbl.Name = "ProductIdLbl"
        Me.ProductIdLbl.Size = New System.Drawing.Size(12, 18)
        Me.ProductIdLbl.TabIndex = 6
        Me.ProductIdLbl.Text = "0"
        Me.ProductIdLbl.Visible = False
        '
        'WarehouseIdLbl
        '
        Me.WarehouseIdLbl.Location = New System.Drawing.Point(110, 17)
        Me.WarehouseIdLbl.Name = "WarehouseIdLbl"
        Me.WarehouseIdLbl.Size = New System.Drawing.Size(12, 18)
        Me.WarehouseIdLbl.TabIndex = 5
        Me.WarehouseIdLbl.Text = "0"
        Me.WarehouseIdLbl.Visible = False
        '
        'SaleOrderIdLbl
        '
        Me.SaleOrderIdLbl.Location = New System.Drawing.Point(91, 17)
        Me.SaleOrderIdLbl.Name = "SaleOrderIdLbl"
        Me.SaleOrderIdLbl.Size = New System.Drawing.Size(12, 18)
        Me.SaleOrderIdLbl.TabIndex = 4
        Me.SaleOrderIdLbl.Text = "0"
        Me.SaleOrderIdLbl.Visible = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 18)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Destino: CTI"
        '
        'btnCreateLabel
        '
        Me.btnCreateLabel.Location = New System.Drawing.Point(457, 12)
        Me.btnCreateLabel.Name = "btnCreateLabel"
        Me.btnCreateLabel.Size = New System.Drawing.Size(75, 23)
        Me.btnCreateLabel.TabIndex = 1
        Me.btnCreateLabel.Text = "Crear Guia"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(376, 12)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Cotizar"
        '
        'ShippmentReturnList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(544, 228)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ShippmentReturnList"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "Guias de Retorno"
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.DataGridViewSrEnvios, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbototalguias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SourceLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProductIdLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WarehouseIdLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SaleOrderIdLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCreateLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
