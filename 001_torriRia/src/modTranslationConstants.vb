''' <summary>
''' Public module, so every code is in scope anywhere in torriRia without the module name. The
''' values run from 1 to 266 with no gap or repeat. Each setting is only an Integer, so two names
''' sharing a value could not be told apart. A new code should take 267, and no existing number
''' should be reused or changed. VB names ignore case, so a new name cannot differ from an existing
''' one by case alone.
''' </summary>
Public Module modTranslationConstants
    'variable type integer constants for use in translator
    Public Const tsStandardLeg As Integer = 1
    ''' <summary>
    ''' tsDepthCheck's 2 is also movedirection.verticalLine, nodeMode.delete2,
    ''' plateLocationSetting.build2, plateEnum.maximumZ2 and routinetofix.createalignment, so a bare
    ''' Integer does not say which list it belongs to; whoever reads a stored value must already
    ''' know it is a translator code.
    ''' </summary>
    Public Const tsDepthCheck As Integer = 2
    Public Const tsSection As Integer = 3
    Public Const tsGOTO_Label As Integer = 4
    Public Const tsLogical As Integer = 5
    Public Const tsStop As Integer = 6
    Public Const tsGOTO As Integer = 7
    Public Const tsCopySurface As Integer = 8
    Public Const tsMultiLine As Integer = 9
    Public Const tsConstantDepth As Integer = 10
    Public Const tsBatterDrain As Integer = 11
    Public Const tsStartEndCHeck As Integer = 12
    Public Const tsAlignment_Superelevation As Integer = 13
    Public Const tsBatter_Definition As Integer = 14
    Public Const tsDesign_Constraints As Integer = 15
    Public Const tsKeep_Existing_Roadway As Integer = 16
    Public Const tsPROFILES As Integer = 17
    Public Const tsRoad_Matching As Integer = 18
    Public Const tsStripping_Data As Integer = 19
    Public Const tsSubGrade_Data As Integer = 20
    Public Const tsSpecify_SuperElevation_Table__Subgrade_ As Integer = 21
    Public Const tsTable_Drains_Data As Integer = 22
    Public Const tsTEMPLATES_Data As Integer = 23
    Public Const tsSpecify_SuperElevation_Table As Integer = 24
    Public Const tsVARIATIONS As Integer = 25
    Public Const tsVerges_Data As Integer = 26
    Public Const tsVolume_Factors As Integer = 27
    ''' <summary>
    ''' tsInsert_Leg, tsDelete_Leg and tsVary_Leg fill 28 to 30, while tsStandardLeg sits apart at
    ''' 1, so a range check of 28 To 30 would not take in every code named for a leg.
    ''' </summary>
    Public Const tsInsert_Leg As Integer = 28
    Public Const tsDelete_Leg As Integer = 29
    Public Const tsVary_Leg As Integer = 30
    Public Const tsInterpolate As Integer = 31
    Public Const tsLabel_to_Surface As Integer = 32
    Public Const tsWiden_to_Alignment As Integer = 33
    Public Const tsUse_Profile As Integer = 34
    Public Const tsInsert_With_Surface As Integer = 35
    Public Const tsDeleteOutside As Integer = 36
    Public Const tsWarp As Integer = 37
    Public Const tsWarp_to_XFall As Integer = 38
    Public Const tsCopy_Label As Integer = 39
    Public Const tsConditional_Delete As Integer = 40
    ''' <summary>
    ''' The tsModelMan codes run unbroken from 41 to 48; a further one would have to take the next
    ''' free number, so a range test of 41 To 48 would not include it.
    ''' </summary>
    Public Const tsModelManIncludeRoadSection As Integer = 41
    Public Const tsModelManAddVC As Integer = 42
    Public Const tsModelManUseDefaultIncludes As Integer = 43
    Public Const tsModelManExcludeRoad As Integer = 44
    Public Const tsModelManIncludeModel As Integer = 45
    Public Const tsModelManBreakLine As Integer = 46
    Public Const tsModelManExcludeString As Integer = 47
    Public Const tsModelManIncludeString As Integer = 48
    Public Const tsVCText As Integer = 49
    Public Const tsProfileHeadings As Integer = 50
    ''' <summary>
    ''' tsAddTitle through tsAddPointNo fill 51 to 67 in one run, with tsVCText and
    ''' tsProfileHeadings just before them at 49 and 50.
    ''' </summary>
    Public Const tsAddTitle As Integer = 51
    Public Const tsAddVerticalDetails As Integer = 52
    Public Const tsAddHecto As Integer = 53
    Public Const tsAddElevations As Integer = 54
    Public Const tsAddChainages As Integer = 55
    Public Const tsAddGeometry As Integer = 56
    Public Const tsAddSuper As Integer = 57
    Public Const tsAddProfile As Integer = 58
    Public Const tsAddOffsets As Integer = 59
    Public Const tsAddCutAndFill As Integer = 60
    Public Const tsAddCutVolumes As Integer = 61
    Public Const tsAddFillVolumes As Integer = 62
    Public Const tsAddVolumes As Integer = 63
    Public Const tsAddXsectNos As Integer = 64
    Public Const tsAddDistance As Integer = 65
    Public Const tsAddHatching As Integer = 66
    Public Const tsAddPointNo As Integer = 67
    Public Const tsDistance_above_Start As Integer = 68
    Public Const tsDistance_below_Start As Integer = 69
    ''' <summary>
    ''' The test settings take 70 to 76: tsNo_Test first, the TRUE trio at 71 to 73 and the FALSE
    ''' trio at 74 to 76, so each FALSE code is its TRUE partner plus 3, for example tsMust_be_TRUE
    ''' 71 and tsMust_be_FALSE 74.
    ''' </summary>
    Public Const tsNo_Test As Integer = 70
    Public Const tsMust_be_TRUE As Integer = 71
    Public Const tsCan_be_TRUE As Integer = 72
    Public Const tsAdd_if_TRUE As Integer = 73
    Public Const tsMust_be_FALSE As Integer = 74
    Public Const tsCan_be_FALSE As Integer = 75
    Public Const tsAdd_if_FALSE As Integer = 76
    Public Const tsAlignment___Keep_Slope As Integer = 77
    Public Const tsAlignment___Adjust_Slope As Integer = 78
    Public Const tsProfile___Use_Exactly As Integer = 79
    Public Const tsProfile_Keep_Slope As Integer = 80
    Public Const tsReDesign As Integer = 81
    Public Const tsKeep_Internal_Levels As Integer = 82
    Public Const tsKeep_Start_End_Grades As Integer = 83
    ''' <summary>
    ''' tsAll 84 and tsNone 85 are separate codes from tsAll_True 106 and tsAll_False 107 further
    ''' down, so a test for one never accepts the other.
    ''' </summary>
    Public Const tsAll As Integer = 84
    Public Const tsNone As Integer = 85
    ''' <summary>
    ''' tsNothing is the code 86, unrelated to VB's Nothing keyword; an Integer setting left
    ''' unassigned holds 0, which equals none of these codes.
    ''' </summary>
    Public Const tsNothing = 86
    Public Const tsAccept As Integer = 87
    Public Const tsReject As Integer = 88
    Public Const tsFull As Integer = 89
    Public Const tsDatum As Integer = 90
    Public Const tsOptimise As Integer = 91
    ''' <summary>
    ''' tsAlways, tsEach_Column, ts1st_on_Page and tsNever sit together at 92 to 95.
    ''' </summary>
    Public Const tsAlways As Integer = 92
    Public Const tsEach_Column As Integer = 93
    Public Const ts1st_on_Page As Integer = 94
    Public Const tsNever As Integer = 95
    Public Const tsReverse_Sign As Integer = 96
    Public Const tsFixed_Slope As Integer = 97
    Public Const tsDisplay_1st_Error_only As Integer = 98
    Public Const tsFull_message_reporting As Integer = 99
    Public Const tsPanorama_Only As Integer = 100
    Public Const tsStart_Only As Integer = 101
    Public Const tsEnd_Only As Integer = 102
    Public Const tsUse_End_Point As Integer = 103
    ''' <summary>
    ''' tsAt_Least_1_True through tsAll_False take 104 to 107 as four distinct codes rather than
    ''' flags to combine.
    ''' </summary>
    Public Const tsAt_Least_1_True As Integer = 104
    Public Const tsAt_Least_1_False As Integer = 105
    Public Const tsAll_True As Integer = 106
    Public Const tsAll_False As Integer = 107
    Public Const tsIgnore As Integer = 108
    Public Const tsUse_settings As Integer = 109
    Public Const tsBYLAYER_Use_existing_layer_settings As Integer = 110
    Public Const tsNo_details As Integer = 111
    Public Const tsRoad_Name_ As Integer = 112
    Public Const tsLabel As Integer = 113
    Public Const tsSet As Integer = 114
    Public Const tsIncremental As Integer = 115
    ''' <summary>
    ''' tsBoth is 116, not 3, the sum of movedirection's horizontalLine 1 and verticalLine 2, so it
    ''' cannot stand where a movedirection value is expected.
    ''' </summary>
    Public Const tsBoth As Integer = 116   'both horizontal and vertical
    Public Const tsFull_Position As Integer = 117
    Public Const tsJust_Elevation As Integer = 118
    Public Const tsShoulder_Inside As Integer = 119
    Public Const tsShoulder_Outside As Integer = 120
    Public Const tsLane_Inside As Integer = 121
    Public Const tsLane_Outside As Integer = 122
    Public Const tsBefore As Integer = 123
    Public Const tsAt_End As Integer = 124
    Public Const tsChange_Offset_AND_Level As Integer = 125
    Public Const tsChange_Offset_Keep_Level As Integer = 126
    Public Const tsHold_Offset_AND_Level As Integer = 127
    ''' <summary>
    ''' tsFillGT 128 and tsFillLT 135 lie seven apart with other codes between, while tsCut_GT 146
    ''' and tsCut_LT 147 are adjacent, so no fixed offset turns a GT code into its LT partner.
    ''' </summary>
    Public Const tsFillGT As Integer = 128
    Public Const tsHold_Level_Change_Offset As Integer = 129
    Public Const tsHold_Slope_Change_Offset As Integer = 130
    Public Const tsHold_Offset_Change_Level As Integer = 131
    Public Const tsSlope As Integer = 132
    Public Const tsVertical As Integer = 133
    Public Const tsOnce As Integer = 134
    Public Const tsFillLT As Integer = 135
    Public Const tsStart_Cut As Integer = 136
    Public Const tsEnd_Leg1_Cut As Integer = 137
    Public Const tsEnd_Leg2_Cut As Integer = 138
    Public Const tsCheck_Start_Position As Integer = 139
    Public Const tsCheck_End_Position As Integer = 140
    Public Const tsAfter As Integer = 141
    Public Const tsRelative As Integer = 142
    Public Const tsFixed As Integer = 143
    Public Const tsAlignment As Integer = 144
    Public Const tsNo_2nd_Point As Integer = 145
    Public Const tsCut_GT As Integer = 146
    Public Const tsCut_LT As Integer = 147
    Public Const tsWithOverlap As Integer = 148
    Public Const tsNoOverlap As Integer = 149
    ''' <summary>
    ''' tsProfile 150 is its own code, apart from tsPROFILES 17 and tsProfileNOGOOD 252; because VB
    ''' ignores case, tsProfile and tsPROFILES differ by the trailing S alone.
    ''' </summary>
    Public Const tsProfile As Integer = 150
    Public Const tsExit As Integer = 151
    Public Const tsComplex As Integer = 152
    Public Const tsBatters As Integer = 153
    Public Const tsSingle As Integer = 154
    Public Const tsFixBatters As Integer = 155
    Public Const tsFixed_Width As Integer = 156
    Public Const tsConBatters As Integer = 157
    Public Const tsNormal As Integer = 158
    Public Const tsKmPlus As Integer = 159
    Public Const tsNo_VC_display As Integer = 160
    Public Const tsShow_VC_and_Grades As Integer = 161
    Public Const tsVC_details_on_Profile As Integer = 162
    ''' <summary>
    ''' tsMetres__set_decimals_, tsmillimetres and tscentimetres take 163 to 165 in that order.
    ''' </summary>
    Public Const tsMetres__set_decimals_ As Integer = 163
    Public Const tsmillimetres As Integer = 164
    Public Const tscentimetres As Integer = 165
    Public Const tsCut_Plus_Fill__ As Integer = 166
    Public Const tsFill_Plus_Cut__ As Integer = 167
    Public Const tsUse_prefix_suffix_text As Integer = 168   'option to add text before/after the production
    ''' <summary>
    ''' tsSUBGRADETEMPLATE and the three tsV5 codes take 169 to 172 in one block.
    ''' </summary>
    Public Const tsSUBGRADETEMPLATE As Integer = 169
    Public Const tsV5TEMPLATESUBGRADE_L_ As Integer = 170
    Public Const tsV5TABLESUBGRADE_L_ As Integer = 171
    Public Const tsV5GRAPHICSUBGRADE_L_ As Integer = 172
    Public Const tsDesign_Alignment As Integer = 173
    Public Const tsDesign_Label As Integer = 174
    Public Const tsExisting_Alignment As Integer = 175
    Public Const tsDrain_Envelopes As Integer = 176
    Public Const tsResheet As Integer = 177
    Public Const tsFromCentre As Integer = 178
    Public Const tsFromMatch As Integer = 179
    Public Const tsOFFSETS As Integer = 180
    Public Const tsSURFACE As Integer = 181
    Public Const tsNAMEDSURFACE As Integer = 182
    Public Const tsFEATURELINES As Integer = 183
    Public Const tsMASKING As Integer = 184
    Public Const tsXSECTHEADINGS As Integer = 185
    Public Const tsInsert_After As Integer = 186
    ''' <summary>
    ''' tsDelete_Outside 187 is a different code from tsDeleteOutside 36, so a Select Case listing
    ''' one of them does not catch a setting stored as the other.
    ''' </summary>
    Public Const tsDelete_Outside As Integer = 187
    Public Const tsSetLevel As Integer = 188
    Public Const tsMatch As Integer = 189
    Public Const tsFill_Only As Integer = 190
    Public Const tsCut_Only As Integer = 191
    Public Const tsCut_and_Fill As Integer = 192
    Public Const tsNo_Extension As Integer = 193
    Public Const tsCheckExtents As Integer = 194
    ''' <summary>
    ''' tsLabel_NOGOOD 195 is separate from tsLabel 113, just as tsDesign_NOGOOD 215 is from
    ''' tsDesign 204 and tsProfileNOGOOD 252 from tsProfile 150.
    ''' </summary>
    Public Const tsLabel_NOGOOD As Integer = 195
    Public Const tsClosestLow As Integer = 196
    Public Const tsFurthestLow As Integer = 197
    Public Const tsUse_value As Integer = 198
    Public Const tsAdd_value As Integer = 199
    Public Const tsNo_adjustment As Integer = 200
    Public Const tsFromLayerPoint As Integer = 201
    Public Const tsVariable As Integer = 202
    ''' <summary>
    ''' The codes are consecutive numbers, not bit flags, so they cannot be merged with Or: tsNS Or
    ''' tsDesign is 203 Or 204 = 207, which is tsDesign_AND_Subgrade, not tsNS_AND_Design at 206.
    ''' </summary>
    Public Const tsNS As Integer = 203
    Public Const tsDesign As Integer = 204
    Public Const tsDesign_All As Integer = 205
    Public Const tsNS_AND_Design As Integer = 206
    Public Const tsDesign_AND_Subgrade As Integer = 207
    Public Const tsBlank As Integer = 208
    Public Const tsHighest As Integer = 209
    Public Const tsBest_Fit As Integer = 210
    Public Const tsDistance As Integer = 211
    Public Const tsDist_Xfall As Integer = 212
    Public Const tsXfall_Dist As Integer = 213
    Public Const tsNatural As Integer = 214
    Public Const tsDesign_NOGOOD As Integer = 215
    ''' <summary>
    ''' tsSubgrade 216 is distinct from tsSubGrade_Data 20 and tsDesign_AND_Subgrade 207; names
    ''' sharing a word still carry unrelated numbers.
    ''' </summary>
    Public Const tsSubgrade As Integer = 216
    Public Const tsOffsetExist As Integer = 217
    Public Const tsCutStrings As Integer = 218
    Public Const tsL_GTR As Integer = 219
    Public Const tsR_GTL As Integer = 220
    Public Const tsDelete_Right As Integer = 221
    Public Const tsDelete_Left As Integer = 222
    Public Const tsNew_Local As Integer = 223
    Public Const tsNew_Public As Integer = 224
    Public Const tsLocal_Copy As Integer = 225
    Public Const tsPublic_Copy As Integer = 226
    Public Const tsDelete_Current_Template As Integer = 227
    Public Const tsMaterials_List As Integer = 228
    Public Const tsSubgrade_rules_list As Integer = 229
    Public Const tsCrossfall As Integer = 230
    Public Const tsUse_Existing As Integer = 231
    ''' <summary>
    ''' tsInsertOffRamp 232 and tsOffRamp 251 are separate codes, as is tsSimpleRamp 233, so each
    ''' must be matched by its own value.
    ''' </summary>
    Public Const tsInsertOffRamp As Integer = 232
    Public Const tsSimpleRamp As Integer = 233
    Public Const tsDelete_Segment As Integer = 234
    Public Const ts2_Alignments As Integer = 235
    ''' <summary>
    ''' tsAND and tsOR are plain codes 236 and 237 with no logic of their own; code that joins
    ''' conditions has to branch on which of the two a setting holds.
    ''' </summary>
    Public Const tsAND As Integer = 236
    Public Const tsOR As Integer = 237
    ''' <summary>
    ''' The same Or trap holds here: tsPlot Or tsText is 238 Or 239 = 239, just tsText, so
    ''' tsPlot_and_Text 240 cannot be built from the other two.
    ''' </summary>
    Public Const tsPlot As Integer = 238
    Public Const tsText As Integer = 239
    Public Const tsPlot_and_Text As Integer = 240
    Public Const tsDefault As Integer = 241
    Public Const tsUrban As Integer = 242
    Public Const tsRural As Integer = 243
    Public Const tsNo_Offsets As Integer = 244
    Public Const tsQLD_Rural As Integer = 245
    Public Const tsMX As Integer = 246
    Public Const tsRoad As Integer = 247
    Public Const tsKerb As Integer = 248
    Public Const tsCuldesac As Integer = 249
    Public Const tsKnuckle As Integer = 250
    Public Const tsOffRamp As Integer = 251
    Public Const tsProfileNOGOOD As Integer = 252
    Public Const tsRoundabout As Integer = 253
    ''' <summary>
    ''' The separator codes tsComma to tsSemi_Colon, 254 to 260, are numbers, not the characters;
    ''' code that splits or joins text must map each code to its character first.
    ''' </summary>
    Public Const tsComma As Integer = 254
    Public Const tsForward_Slash As Integer = 255
    Public Const tsBack_Slash As Integer = 256
    Public Const tsSpace As Integer = 257
    Public Const tsTab As Integer = 258
    Public Const tsColon As Integer = 259
    Public Const tsSemi_Colon As Integer = 260
    ''' <summary>
    ''' tsList_Offset through tsList_Chainage fill 261 to 266, with tsX and tsY at 263 and 264
    ''' sitting between the list codes rather than after them.
    ''' </summary>
    Public Const tsList_Offset As Integer = 261
    Public Const tsList_Level As Integer = 262
    Public Const tsX As Integer = 263
    Public Const tsY As Integer = 264
    Public Const tsList_Code As Integer = 265
    Public Const tsList_Chainage As Integer = 266

End Module
