' Holds the report component's shared state, constant ids and Crystal Reports helpers. Layout
' values, display flags and gAcctInfo are module-level variables that forms and report code read
' and write directly, so the routines here work through them rather than through parameters:
' SetMainListReportFields reads gFooterHeight, GetCustomTextDetails fills gAcctInfo, and
' ResetGlobalVariables and EnableAccountInfoDetails switch the flags in bulk. The field-setting
' routines walk one report section's objects and match each text object's name, ignoring case,
' against an enum member name. They then write a string fetched by id from ReportText or taken
' from a DataTable row. Option Strict Off lets the list-report routines take reports as Object and
' reach their sections by late binding.
Option Strict Off
Option Explicit On

Imports System.Globalization
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.Windows
Imports CrystalDecisions.Windows.Forms
Imports CrystalDecisions.ReportSource
Imports System.IO
Imports System.Windows.Forms
Imports GlobalSettings

''' <summary>
''' Module members are shared project-wide without qualification, so each g-prefixed variable below
''' is a single process-wide value. Anything one form writes is seen by every later report until it
''' is changed again or reset.
''' </summary>
Public Module modGlobals
    Private Const mcMODULE_NAME As String = "modGlobals"

    ''' <summary>
    ''' Only pfNone has an explicit value. The others count on from it by the usual enum rule, so
    ''' pfSelneren6412 is 1 and pfINT7240 is 5. Inserting a member in the middle renumbers
    ''' everything after it.
    ''' </summary>
    Public Enum PanelFamilies
        pfNone = 0
        pfSelneren6412
        pfDS7240
        pfTeltavio7240
        pfUK7240
        pfINT7240
    End Enum
    ''' <summary>
    ''' Values run from efPDF = 0 to efWord = 4. The gcEF_* text ids below place Text between HTML
    ''' and Word, so gcEF_BASE plus one of these values lines up with the matching text id only for
    ''' efPDF through efHTML. For example, efWord (4) plus 992 gives 996, which is gcEF_Text, not
    ''' gcEF_Word (997).
    ''' </summary>
    Public Enum ExportFormats
        efPDF
        efRTF
        efExcel
        efHTML
        efWord
    End Enum
    Public gWarningLevel As Short
    Public gPIFDataDir As String
    ''' <summary>
    ''' gErrObj is typed Object, like goClientCallback at the end of the module. Calls made through
    ''' it are bound at run time, which Option Strict Off permits.
    ''' </summary>
    Public gErrObj As Object
    Public gPEGDataDir As String
    Public gExportReportDir As String
    Public gExportReportDrive As String
    Public gAppMode As Short

    ''' <summary>
    ''' These eight flags are set True together by EnableAccountInfoDetails and False together by
    ''' ResetGlobalVariables. Code that shows or hides header items should expect them to move as a
    ''' group unless set one at a time elsewhere.
    ''' </summary>
    Public gDisplayLogo As Boolean
    Public gAccountNumber As Boolean
    Public gAccountName As Boolean
    Public gAddress As Boolean
    Public gContact As Boolean
    Public gPanelType As Boolean
    Public gDataPhone As Boolean
    Public gVoicePhone As Boolean

    ''' <summary>
    ''' ResetGlobalVariables sets these layout values to zero. SetMainListReportFields treats
    ''' gFooterHeight as a signed amount added to the height of each footer object, so a leftover
    ''' value from an earlier report is applied again to the next one unless reset first.
    ''' </summary>
    Public gHeaderHeight As Integer
    Public gHeaderPrevVal As Integer
    Public gFooterHeight As Integer
    Public gFooterPrevVal As Integer
    Public gCustomText As Boolean
    Public gLoadFirstTime As Boolean
    ''' <summary>
    ''' ResetGlobalVariables does not touch the two default heights or gComapareReport. These keep
    ''' their values across resets.
    ''' </summary>
    Public gDefaultHeaderHeight As Integer
    Public gDefaultFooterHeight As Integer
    Public gPageHeight As Integer
    Public gDisplayAccountInfo As Boolean
    Public gDetailSection As Integer
    Public gTopMargin As Integer
    Public gBottomMargin As Integer
    Public gComapareReport As Boolean
    '**************************************************
    '                      Errors
    '**************************************************
    Public Const SUCCESS As Short = 0

    '**************************************************
    '              Resource File Defines
    '**************************************************
    Public Const APP_NAME As String = "RPS"

    ''' <summary>
    ''' gcRES_LOGO and gcRES_EXCL share the value 101, so a lookup by number returns the same
    ''' resource for both.
    ''' </summary>
    Public Const gcRES_LOGO As Short = 101
    Public Const gcRES_EXCL As Short = 101
    Public Const gcRES_EXPORT As Short = 103
    Public Const gcRES_BATCH As Short = 102
    Public Const gcRES_BOOK As Short = 104

    ''' <summary>
    ''' Nothing in this module creates these collections. They stay Nothing until other code assigns
    ''' them, and any member access before then raises a null reference error.
    ''' </summary>
    Public gcolMasterReports As Collection
    Public gcolReportData As Collection

    '************************************************
    '                 Master_Report Table Defines
    '************************************************
    Public Const gcDETAIL_FIELD As String = "Field"
    ' Used for headers
    Public Const gcGRPHDR_FIELD As String = "Header"
    ''' <summary>
    ''' Table-name strings. A query built from them must match the database table names exactly.
    ''' </summary>
    Public Const gcTABLE_MASTER As String = "Master_Report"
    ' Sub_Report Table Defines
    Public Const gcTABLE_SUB As String = "Sub_Report"

    ' Report Offset defines
    Public Const gcVERTICAL_SPACE As Short = 180
    ''' <summary>
    ''' The spacing and sub-report height values are plain numbers. The unit is whatever the code
    ''' that places report objects uses.
    ''' </summary>
    Public Const gcHORIZONTAL_SPACE As Short = 90
    Public Const gcSUB_HEIGHT As Short = 500

    '*** List reports
    Public Const gcPANEL_LIST As Short = 901
    ''' <summary>
    ''' These numbers are keys into the report text table. The routines below pass some of them as
    ''' bare literals, for example 950 and 951, rather than through these names.
    ''' </summary>
    Public Const gcHISTORY_LIST As Short = 902
    Public Const gcOPERATOR_LIST As Short = 903
    Public Const gcTEMPLATE_LIST As Short = 904
    Public Const gcACTIVITY_LIST As Short = 905
    Public Const gcZONE_PT_NOTES As Short = 911
    Public Const gcACCT_NOTES As Short = 912
    Public Const gcSYSTEM_NOTES As Short = 913
    Public Const gcCOMPARE_TITLE As Short = 921
    Public Const gcCOMPARE_HDR_PARAM As Short = 922
    Public Const gcCOMPARE_HDR_ITEM As Short = 923
    Public Const gcYES_NO_TITLE As Short = 931
    Public Const gcYES_NO_MESSAGE As Short = 932
    Public Const gcYES_NO_BTN_YES As Short = 933
    Public Const gcYES_NO_BTN_NO As Short = 934
    ''' <summary>
    ''' gcPAGE and gcOF equal the literals 950 and 951 used in SetMainListReportFields,
    ''' SetPageHeaderListReportFields and SetMasterReportFields. Changing either constant does not
    ''' change what those routines look up.
    ''' </summary>
    Public Const gcPAGE As Short = 950
    Public Const gcOF As Short = 951
    Public Const gcACCT_NUM As Short = 952
    Public Const gcPANEL_TYPE As Short = 953
    Public Const gcACCT_NAME As Short = 954
    Public Const gcCONTACT As Short = 955
    Public Const gcADDRESS As Short = 956
    Public Const gcVOICE_PHONE As Short = 957
    Public Const gcDATA_PHONE As Short = 958
    Public Const gcFILE_TITLE As Short = 961
    Public Const gcFILE_NAME As Short = 962
    Public Const gcFILE_SAVE As Short = 963
    Public Const gcFILE_CANCEL As Short = 964
    Public Const gcFILE_FORMAT As Short = 965
    Public Const gcFILE_APPLY As Short = 966
    Public Const gcVIEW_TITLE As Short = 971
    Public Const gcVIEW_BTN_PRINT As Short = 972
    Public Const gcVIEW_BTN_CLOSE As Short = 973
    Public Const gcBATCH_TITLE As Short = 980
    Public Const gcPRINT_TITLE As Short = 981
    Public Const gcPRINT_BTN_SELECT As Short = 982
    Public Const gcPRINT_BTN_CLEAR As Short = 983
    Public Const gcPRINT_BTN_PRINT As Short = 984
    Public Const gcPRINT_BTN_CLOSE As Short = 985
    Public Const gcPRINT_CB_FORMAT As Short = 986
    Public Const gcPRINT_STATUS_PRINT As Short = 987
    Public Const gcPRINT_STATUS_IDLE As Short = 988
    Public Const gcPRINT_STATUS_OF As Short = 989
    Public Const gcPRINT_BTN_EXPORT As Short = 990
    ''' <summary>
    ''' gcEF_BASE equals gcEF_PDF (992). The export-format text ids run upward from it: PDF, RTF,
    ''' Excel, HTML, Text, Word.
    ''' </summary>
    Public Const gcEF_BASE As Short = 992
    Public Const gcEF_PDF As Short = 992
    Public Const gcEF_RTF As Short = 993
    Public Const gcEF_Excel As Short = 994
    Public Const gcEF_HTML As Short = 995
    Public Const gcEF_Text As Short = 996
    Public Const gcEF_Word As Short = 997
    ''' <summary>
    ''' Activity ids 1001 to 1007. There is no activity entry for the Word format, although
    ''' gcEF_Word exists.
    ''' </summary>
    Public Const gcACTIVITY_PRINT As Short = 1001
    Public Const gcACTIVITY_EXPORT_PDF As Short = 1002
    Public Const gcACTIVITY_EXPORT_RTF As Short = 1003
    Public Const gcACTIVITY_VIEW As Short = 1004
    Public Const gcACTIVITY_EXPORT_EXCEL As Short = 1005
    Public Const gcACTIVITY_EXPORT_HTML As Short = 1006
    Public Const gcACTIVITY_EXPORT_TEXT As Short = 1007
    '************************************************
    'Commandbutton defines
    '************************************************
    Public Const gcTB_PRINT As Short = 1801
    Public Const gcTB_EXPORT As Short = 1802
    Public Const gcTB_BATCH As Short = 1803
    ' For Window Buttons Tooltip codes
    Public Const gcTT_PRINT As Short = 1851
    Public Const gcTT_EXPORT As Short = 1852
    Public Const gcTT_BATCH As Short = 1853
    Public Const gcTT_COPY As Short = 1854
    Public Const gcTT_FIND As Short = 1855
    Public Const gcTT_SNGL_PAGE As Short = 1856
    Public Const gcTT_MULT_PAGE As Short = 1857
    Public Const gcTT_ZOOM_OUT As Short = 1858
    Public Const gcTT_ZOOM_IN As Short = 1859
    Public Const gcTT_ZOOM As Short = 1860
    Public Const gcTT_PREV_PAGE As Short = 1861
    Public Const gcTT_NEXT_PAGE As Short = 1862
    Public Const gcTT_PAGE As Short = 1863
    Public Const gcTT_CUSTOMIZE As Short = 1864
    ''' <summary>
    ''' These three compare labels sit among the tooltip ids but match the literals 1865, 1866 and
    ''' 1867 used in SetCompareListReportFields. Keep both sides in step when renumbering.
    ''' </summary>
    Public Const gcCOMPARE_PAGE As Short = 1865
    Public Const gcCOMPARE_PARAMETER As Short = 1866
    Public Const gcCOMPARE_ITEM As Short = 1867
    ''' <summary>
    ''' Declared Integer rather than Short, unlike its neighbours. At 2271 it is also well outside
    ''' the ranges used above.
    ''' </summary>
    Public Const gcPRINT_STATUS_EXPORT As Integer = 2271

    ''' <summary>
    ''' Entries with _a and _b partners use their unsuffixed name for a small running number. That
    ''' number climbs from 1 (gcOF_0_1) to 33 (gcOF_8_5) through this block, while the suffixed
    ''' partners carry ids from about 1102 to 1212. Entries without partners hold an id directly.
    ''' </summary>
    Public Const gcOF_0_0 As Short = 1101
    Public Const gcOF_0_1 As Short = 1
    Public Const gcOF_0_1_a As Short = 1102
    Public Const gcOF_0_1_b As Short = 1103
    Public Const gcOF_0_2 As Short = 2
    Public Const gcOF_0_2_a As Short = 1104
    Public Const gcOF_0_2_b As Short = 1105
    Public Const gcOF_0_3 As Short = 1106
    Public Const gcOF_0_4 As Short = 1107
    Public Const gcOF_0_5 As Short = 1108
    Public Const gcOF_0_6 As Short = 1109
    Public Const gcOF_0_7 As Short = 1110
    Public Const gcOF_0_8 As Short = 1111
    ''' <summary>
    ''' Ids are not in declaration order: gcOF_0_8_a is 1212 while its neighbours are near 1111. A
    ''' new id must be checked against the whole block, not just the adjacent lines, to avoid a
    ''' duplicate.
    ''' </summary>
    Public Const gcOF_0_8_a As Short = 1212
    Public Const gcOF_0_9 As Short = 1112
    Public Const gcOF_0_10 As Short = 3
    Public Const gcOF_0_10_a As Short = 1113
    Public Const gcOF_0_10_b As Short = 1114
    Public Const gcOF_0_11 As Short = 4
    Public Const gcOF_0_11_a As Short = 1115
    Public Const gcOF_0_11_b As Short = 1116
    Public Const gcOF_0_12 As Short = 1117
    Public Const gcOF_0_13 As Short = 1118
    Public Const gcOF_0_14 As Short = 1119
    Public Const gcOF_0_15 As Short = 1120
    Public Const gcOF_1_0 As Short = 1121
    Public Const gcOF_1_1 As Short = 1122
    Public Const gcOF_1_2 As Short = 5
    Public Const gcOF_1_2_a As Short = 1123
    Public Const gcOF_1_2_b As Short = 1124
    Public Const gcOF_1_3 As Short = 6
    Public Const gcOF_1_3_a As Short = 1125
    Public Const gcOF_1_3_b As Short = 1126
    Public Const gcOF_1_4 As Short = 1127
    Public Const gcOF_1_5 As Short = 1128
    Public Const gcOF_1_6 As Short = 1129
    Public Const gcOF_1_7 As Short = 1130
    Public Const gcOF_1_8 As Short = 7
    Public Const gcOF_1_8_a As Short = 1131
    Public Const gcOF_1_8_b As Short = 1132
    Public Const gcOF_1_9 As Short = 8
    Public Const gcOF_1_9_a As Short = 1133
    Public Const gcOF_1_9_b As Short = 1134
    Public Const gcOF_1_10 As Short = 9
    ''' <summary>
    ''' Another out-of-sequence id: gcOF_1_10_a is 1207 while gcOF_1_10_b is 1135.
    ''' </summary>
    Public Const gcOF_1_10_a As Short = 1207
    Public Const gcOF_1_10_b As Short = 1135
    Public Const gcOF_1_11 As Short = 1136
    Public Const gcOF_1_12 As Short = 1137
    Public Const gcOF_1_13 As Short = 1138
    Public Const gcOF_1_14 As Short = 1139
    Public Const gcOF_1_15 As Short = 1140
    Public Const gcOF_2_0 As Short = 1141
    Public Const gcOF_2_1 As Short = 1142
    Public Const gcOF_2_2 As Short = 10
    Public Const gcOF_2_2_a As Short = 1143
    Public Const gcOF_2_2_b As Short = 1144
    Public Const gcOF_2_3 As Short = 11
    Public Const gcOF_2_3_a As Short = 1145
    Public Const gcOF_2_3_b As Short = 1204
    Public Const gcOF_2_4 As Short = 12
    Public Const gcOF_2_4_a As Short = 1146
    Public Const gcOF_2_4_b As Short = 1205
    Public Const gcOF_2_5 As Short = 13
    Public Const gcOF_2_5_a As Short = 1147
    Public Const gcOF_2_5_b As Short = 1206
    Public Const gcOF_2_6 As Short = 1148
    Public Const gcOF_2_7 As Short = 1149
    Public Const gcOF_2_8 As Short = 1150
    Public Const gcOF_2_9 As Short = 1151
    Public Const gcOF_2_10 As Short = 1152
    Public Const gcOF_2_11 As Short = 14
    Public Const gcOF_2_11_a As Short = 1153
    Public Const gcOF_2_11_b As Short = 1154
    Public Const gcOF_2_12 As Short = 15
    Public Const gcOF_2_12_a As Short = 1155
    Public Const gcOF_2_12_b As Short = 1156
    Public Const gcOF_2_13 As Short = 16
    Public Const gcOF_2_13_a As Short = 1208
    Public Const gcOF_2_13_b As Short = 1157
    Public Const gcOF_2_14 As Short = 1158
    Public Const gcOF_2_15 As Short = 1159
    Public Const gcOF_3_0 As Short = 1160
    Public Const gcOF_3_1 As Short = 17
    Public Const gcOF_3_1_a As Short = 1161
    Public Const gcOF_3_1_b As Short = 1162
    Public Const gcOF_3_15 As Short = 18
    Public Const gcOF_3_15_a As Short = 1163
    Public Const gcOF_3_15_b As Short = 1164
    Public Const gcOF_4_0 As Short = 19
    Public Const gcOF_4_0_a As Short = 1165
    Public Const gcOF_4_0_b As Short = 1166
    Public Const gcOF_4_1 As Short = 20
    Public Const gcOF_4_1_a As Short = 1167
    Public Const gcOF_4_1_b As Short = 1168
    Public Const gcOF_4_15 As Short = 21
    Public Const gcOF_4_15_a As Short = 1169
    Public Const gcOF_4_15_b As Short = 1170
    Public Const gcOF_5_0 As Short = 22
    Public Const gcOF_5_0_a As Short = 1171
    Public Const gcOF_5_0_b As Short = 1172
    Public Const gcOF_5_1 As Short = 23
    Public Const gcOF_5_1_a As Short = 1173
    Public Const gcOF_5_1_b As Short = 1174
    Public Const gcOF_5_15 As Short = 24
    Public Const gcOF_5_15_a As Short = 1175
    Public Const gcOF_5_15_b As Short = 1176
    Public Const gcOF_6_0 As Short = 25
    Public Const gcOF_6_0_a As Short = 1177
    Public Const gcOF_6_0_b As Short = 1178
    Public Const gcOF_6_1 As Short = 26
    Public Const gcOF_6_1_a As Short = 1179
    Public Const gcOF_6_1_b As Short = 1180
    Public Const gcOF_6_15 As Short = 27
    Public Const gcOF_6_15_a As Short = 1181
    Public Const gcOF_6_15_b As Short = 1182
    Public Const gcOF_7_0 As Short = 28
    Public Const gcOF_7_0_a As Short = 1183
    Public Const gcOF_7_0_b As Short = 1184
    Public Const gcOF_7_15 As Short = 29
    Public Const gcOF_7_15_a As Short = 1185
    Public Const gcOF_7_15_b As Short = 1186
    Public Const gcOF_8_0 As Short = 30
    Public Const gcOF_8_0_a As Short = 1187
    Public Const gcOF_8_0_b As Short = 1188
    Public Const gcOF_8_1 As Short = 1189
    Public Const gcOF_8_2 As Short = 31
    Public Const gcOF_8_2_a As Short = 1190
    Public Const gcOF_8_2_b As Short = 1191
    Public Const gcOF_8_3 As Short = 1192
    Public Const gcOF_8_4 As Short = 32
    Public Const gcOF_8_4_a As Short = 1193
    Public Const gcOF_8_4_b As Short = 1209
    Public Const gcOF_8_5 As Short = 33
    Public Const gcOF_8_5_a As Short = 1194
    Public Const gcOF_8_5_b As Short = 1210
    Public Const gcOF_8_6 As Short = 1195
    Public Const gcOF_8_7 As Short = 1196
    Public Const gcOF_8_8 As Short = 1197
    Public Const gcOF_8_9 As Short = 1198
    Public Const gcOF_8_10 As Short = 1199
    Public Const gcOF_8_11 As Short = 1200
    Public Const gcOF_8_12 As Short = 1201
    Public Const gcOF_8_13 As Short = 1202
    Public Const gcOF_8_14 As Short = 1203
    Public Const gcOF_8_15 As Short = 1211
    ''' <summary>
    ''' Header, separator and null entries take ids 1251 to 1255, apart from the per-item ids above.
    ''' </summary>
    Public Const gcOF_HDR_DIG1 As Short = 1251
    Public Const gcOF_HDR_DIG2 As Short = 1252
    Public Const gcOF_HDR_TYPE As Short = 1253
    Public Const gcOF_SEPARATOR As Short = 1254
    Public Const gcOF_NULL As Short = 1255

    ' Point types
    Public Const gcZPT_0 As Short = 1301
    Public Const gcZPT_1 As Short = 1302
    Public Const gcZPT_2 As Short = 1303
    Public Const gcZPT_3 As Short = 1
    Public Const gcZPT_3_a As Short = 1304
    Public Const gcZPT_3_b As Short = 1305
    Public Const gcZPT_4 As Short = 1306
    Public Const gcZPT_5 As Short = 1307
    Public Const gcZPT_6 As Short = 1308
    Public Const gcZPT_7 As Short = 1309
    Public Const gcZPT_8 As Short = 1310
    Public Const gcZPT_9 As Short = 2
    Public Const gcZPT_9_a As Short = 1311
    Public Const gcZPT_9_b As Short = 1312
    Public Const gcZPT_10 As Short = 1313
    Public Const gcZPT_11 As Short = 1314
    Public Const gcZPT_12 As Short = 1315
    Public Const gcZPT_13 As Short = 1316
    Public Const gcZPT_14 As Short = 1317
    ''' <summary>
    ''' gcZPT_15 is 1319, so 1318 is skipped in this sequence. The two named zone options that
    ''' follow continue at 1320 and 1321.
    ''' </summary>
    Public Const gcZPT_15 As Short = 1319
    Public Const gcZPT_0_CHIMEMODE As Short = 1320
    Public Const gcZPT_0_24HRDOORZONE As Short = 1321
    Public Const gcZPT_HDR_ZONE_PT As Short = 3
    Public Const gcZPT_HDR_ZONE As Short = 1351
    Public Const gcZPT_HDR_POINT As Short = 1352
    Public Const gcZPT_HDR_DESC As Short = 1353

    ' ARO and KSO types
    Public Const gcKSO_0 As Short = 1401
    Public Const gcKSO_1 As Short = 1402
    Public Const gcKSO_2 As Short = 1403
    Public Const gcKSO_4 As Short = 1
    Public Const gcKSO_4_a As Short = 1404
    Public Const gcKSO_4_b As Short = 1405
    Public Const gcKSO_5 As Short = 2
    Public Const gcKSO_5_a As Short = 1406
    Public Const gcKSO_5_b As Short = 1407
    Public Const gcKSO_6 As Short = 3
    Public Const gcKSO_6_a As Short = 1408
    Public Const gcKSO_6_b As Short = 1409
    Public Const gcKSO_8 As Short = 1410
    Public Const gcKSO_9 As Short = 1411
    Public Const gcKSO_10 As Short = 1412
    Public Const gcKSO_12 As Short = 4
    Public Const gcKSO_12_a As Short = 1413
    Public Const gcKSO_12_b As Short = 1414
    Public Const gcKSO_13 As Short = 5
    Public Const gcKSO_13_a As Short = 1415
    Public Const gcKSO_13_b As Short = 1416
    Public Const gcKSO_14 As Short = 6
    Public Const gcKSO_14_a As Short = 1417
    Public Const gcKSO_14_b As Short = 1418
    Public Const gcKSO_15 As Short = 1419
    Public Const gcKSO_HDR_OPTIONS As Short = 1451
    Public Const gcKSO_HDR_ZONE_PT As Short = 7
    Public Const gcKSO_HDR_ZONE As Short = 1452
    Public Const gcKSO_HDR_POINT As Short = 1453
    Public Const gcKSO_NULL As Short = 1454
    ''' <summary>
    ''' ARO entries hold ids directly, 1501 to 1506, with no running-number partners.
    ''' </summary>
    Public Const gcARO_0 As Short = 1501
    Public Const gcARO_1 As Short = 1502
    Public Const gcARO_2 As Short = 1503
    Public Const gcARO_3 As Short = 1504
    Public Const gcARO_4 As Short = 1505
    Public Const gcARO_5 As Short = 1506
    Public Const gcARO_HDR_OPTIONS As Short = 1551
    Public Const gcARO_HDR_DESC As Short = 1552

    ' See Legend Point/Zone defines
    Public Const gcSEE_LEGEND_POINT As Short = 1601
    Public Const gcSEE_LEGEND_ZONE As Short = 1602

    ''' <summary>
    ''' Only the member names matter here. SetHeaderValuesListReportFields compares each name,
    ''' uppercased, with a report object's name. The numeric values (TextColumn1 = 0) are not used,
    ''' and TextColumnN reads table column N, not column N-1. Renaming a member silently stops the
    ''' matching report object from being filled.
    ''' </summary>
    Private Enum ReportHeaderFields
        TextColumn1
        TextColumn2
        TextColumn3
        TextColumn4
        TextColumn5
        TextColumn6
        TextColumn7
        TextColumn8
        TextColumn9
        TextColumn10
        TextColumn11
        TextColumn12
        TextColumn13
        TextColumn14
        TextColumn15
        TextColumn16
        TextColumn17
        TextColumn18
        TextColumn19
        TextColumn20
        TextColumn21
        TextColumn22
        TextColumn23
        TextColumn24
        TextColumn25
        TextColumn26
        TextColumn27
        TextColumn28
        TextColumn29
        TextColumn30
        TextColumn31
        TextColumn32
        TextColumn33
        TextColumn34
        TextColumn35
        TextColumn36
        TextColumn37
        TextColumn38
        TextColumn39
        TextColumn40
        TextColumn41
    End Enum

    ''' <summary>
    ''' As with ReportHeaderFields, these names must equal the compare report's text object names
    ''' apart from case. SetCompareListReportFields maps Text_Page, Text_Parameter and Text_Item to
    ''' texts 1865, 1866 and 1867.
    ''' </summary>
    Private Enum CompareReportFields
        Text_Page
        Text_Parameter
        Text_Item
    End Enum

    ''' <summary>
    ''' GetCustomTextDetails writes into this object without checking for Nothing, while
    ''' ResetGlobalVariables checks first. It must be created before custom text is loaded.
    ''' </summary>
    Public gAcctInfo As clsAccountInfo

    ' Code for the Print event.  Display form checks this
    ' to determine if Print Previewing or if Printing window
    ' needs to be displayed
    Public Const gcPREVIEW_EVENT As Short = 33
    Public Const gcPRINT_EVENT As Short = 34

    ''' <summary>
    ''' Column names of the panel notes data. Note type ids 1 to 3 separate zone or point notes,
    ''' account notes and system notes.
    ''' </summary>
    Public Const gcPN_FIELD_HEADER As String = "NoteHeader"
    Public Const gcPN_FIELD_MEMO As String = "Memo"
    Public Const gcPN_FIELD_TYPE As String = "NoteTypeID"
    Public Const gcPN_FIELD_NAME As String = "Name"
    Public Const gcPN_FIELD_PANEL_ID As String = "PanelGUID"
    Public Const gcPN_NOTE_TYPE_ZONE_PT As Short = 1
    Public Const gcPN_NOTE_TYPE_ACCOUNT As Short = 2
    Public Const gcPN_NOTE_TYPE_SYSTEM As Short = 3
    ''' <summary>
    ''' Column positions, counted from 1, for the note header and note text in the notes layout.
    ''' </summary>
    Public Const gcNOTE_HEADER_COL As Short = 1
    Public Const gcNOTE_FIELD_COL As Short = 2

    Public Const gcTABLE_PANEL As String = "PANEL"
    Public Const gcTABLE_PANELNOTES As String = "PANELNOTES"
    ''' <summary>
    ''' Shared PEGDLL objects. Whichever code assigns them last determines what every later user
    ''' sees.
    ''' </summary>
    Public PEG As PEGDLL.clsPEG
    Public ppCurrent As PEGDLL.clsPropertyPage

    ''' <summary>
    ''' Adds gFooterHeight to every text and field object in the late-bound report's Section5 and
    ''' fills the TextPage and TextOf labels. Because the addition is cumulative, calling this twice
    ''' on the same report applies the offset twice. With gFooterHeight = -100, a 300-high object
    ''' becomes 200 and a 1000-high section becomes 900. With +100 the objects grow but the section
    ''' keeps its height.
    ''' </summary>
    Public Sub SetMainListReportFields(ByRef lstReport As Object)
        ' Sets the Title and date fields in the list reports based on report type
        Dim i As Integer
        Dim txtField As CrystalDecisions.CrystalReports.Engine.TextObject
        Dim fldField As CrystalDecisions.CrystalReports.Engine.FieldObject

        ' Any failure, such as a report without Section5 or a ReportText error, skips only the
        ' failing statement and the loop goes on. No error reaches the caller.
        On Error Resume Next

        ' An empty section gives Count - 1 = -1, so the loop body never runs.
        For i = 0 To lstReport.Section5.ReportObjects.Count - 1
            ' Get each graphic control on the page
            ' Examine the field and change the dimensions based on the offset
            ' Save the maximum width and height for returning
            If TypeOf lstReport.Section5.ReportObjects.Item(i) Is CrystalDecisions.CrystalReports.Engine.TextObject Then
                txtField = lstReport.Section5.ReportObjects.Item(i)
                txtField.Height = txtField.Height + gFooterHeight
                ' Use the adjustment to update each of the controls as needed
                ' Based on the field name, adjust the height of the
                ' control accordingly
                Select Case txtField.Name.ToUpper
                    ' Both sides are uppercased, so a report object named "textpage" or "TEXTPAGE"
                    ' matches the enum member TextPage.
                    Case MasterReportFields.TextPage.ToString.ToUpper
                        txtField.Text = ReportText(950)
                    Case MasterReportFields.TextOf.ToString.ToUpper
                        txtField.Text = ReportText(951)
                End Select
            Else ' Field Object
                ' Objects that are neither text nor field objects, such as lines or boxes, are
                ' left at their height.
                If TypeOf lstReport.Section5.ReportObjects.Item(i) Is CrystalDecisions.CrystalReports.Engine.FieldObject Then
                    fldField = lstReport.Section5.ReportObjects.Item(i)
                    fldField.Height = fldField.Height + gFooterHeight
                End If
            End If
        Next
        ' The section shrinks only for a negative offset. A positive gFooterHeight leaves the
        ' section height unchanged.
        If gFooterHeight < 0 Then
            lstReport.Section5.Height = lstReport.Section5.Height + gFooterHeight
        End If

    End Sub


    ''' <summary>
    ''' Fills only the three compare labels in Section2, matching by name against
    ''' CompareReportFields. Despite the inherited comments, no size is changed here. Errors are
    ''' skipped one statement at a time, as in the other list-report routines.
    ''' </summary>
    Public Sub SetCompareListReportFields(ByRef Listreport As Object)
        ' Sets the Title and date fields in the list reports based on report type

        Dim i As Integer
        Dim txtField As CrystalDecisions.CrystalReports.Engine.TextObject
        ' Set the page header and footer text
        On Error Resume Next
        For i = 0 To Listreport.Section2.ReportObjects.Count - 1
            ' Get each graphic control on the page
            ' Examine the field and change the dimensions based on the offset
            ' Save the maximum width and height for returning

            If TypeOf Listreport.Section2.ReportObjects.Item(i) Is CrystalDecisions.CrystalReports.Engine.TextObject Then
                txtField = Listreport.Section2.ReportObjects.Item(i)

                ' Use the adjustment to update each of the controls as needed
                ' Based on the field name, adjust the height of the
                ' control accordingly
                Select Case txtField.Name.ToUpper
                    ' The Select order differs from the enum order: Text_Item takes 1867 and
                    ' Text_Parameter takes 1866.
                    Case CompareReportFields.Text_Page.ToString.ToUpper
                        txtField.Text = ReportText(1865)
                    Case CompareReportFields.Text_Item.ToString.ToUpper
                        txtField.Text = ReportText(1867)
                    Case CompareReportFields.Text_Parameter.ToString.ToUpper
                        txtField.Text = ReportText(1866)
                End Select
            End If

        Next

    End Sub

    ''' <summary>
    ''' Does the same label fill as the footer half of SetMainListReportFields, but on Section2 and
    ''' with no height adjustment. It suits reports whose page and "of" labels sit in the page
    ''' header.
    ''' </summary>
    Public Sub SetPageHeaderListReportFields(ByRef Listreport As Object)
        ' Sets the Title and date fields in the list reports based on report type

        Dim i As Integer
        Dim txtField As CrystalDecisions.CrystalReports.Engine.TextObject

        On Error Resume Next
        ' loops through all controls in the report header and set the appropriate strings
        For i = 0 To Listreport.Section2.ReportObjects.Count - 1
            ' Get each graphic control on the page
            ' Examine the field and change the dimensions based on the offset
            ' Save the maximum width and height for returning

            If TypeOf Listreport.Section2.ReportObjects.Item(i) Is CrystalDecisions.CrystalReports.Engine.TextObject Then
                txtField = Listreport.Section2.ReportObjects.Item(i)

                ' Use the adjustment to update each of the controls as needed
                ' Based on the field name, adjust the height of the
                ' control accordingly
                Select Case txtField.Name.ToUpper
                    Case MasterReportFields.TextPage.ToString.ToUpper
                        txtField.Text = ReportText(950)
                    Case MasterReportFields.TextOf.ToString.ToUpper
                        txtField.Text = ReportText(951)
                End Select
            End If

        Next

    End Sub

    ''' <summary>
    ''' Copies column captions from the first row of PanelListTable into the header text objects
    ''' named TextColumn1 to TextColumn41. Mid(…, 2) drops the first character, so a cell "1Zone"
    ''' becomes "Zone", and a one-character or empty cell gives an empty string. DBNull cells give
    ''' an empty string through ToString.
    ''' </summary>
    Public Sub SetHeaderValuesListReportFields(ByRef Listreport As Object, ByVal PanelListTable As DataTable)
        ' Sets the Title and date fields in the list reports based on report type

        Dim i As Integer
        Dim txtField As CrystalDecisions.CrystalReports.Engine.TextObject

        ' With no rows, or fewer than 42 columns, the Rows(0) or Item(N) lookup fails. That
        ' assignment is skipped and the text object keeps its designed text; nothing reaches the
        ' caller.
        On Error Resume Next
        ' loops through all controls in the report header and set the appropriate strings
        For i = 0 To Listreport.ReportDefinition.Sections(2).ReportObjects.Count - 1
            ' Get each graphic control on the page
            ' Examine the field and change the dimensions based on the offset
            ' Save the maximum width and height for returning

            If TypeOf Listreport.ReportDefinition.Sections(2).ReportObjects.Item(i) Is CrystalDecisions.CrystalReports.Engine.TextObject Then
                txtField = Listreport.ReportDefinition.Sections(2).ReportObjects.Item(i)

                ' Use the adjustment to update each of the controls as needed
                ' Based on the field name, adjust the height of the
                ' control accordingly
                Select Case txtField.Name.ToUpper
                    ' Column 0 of the row is never read. TextColumn1 takes column 1, and so on up
                    ' to TextColumn41 taking column 41.
                    Case ReportHeaderFields.TextColumn1.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(1).ToString, 2)
                    Case ReportHeaderFields.TextColumn2.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(2).ToString, 2)
                    Case ReportHeaderFields.TextColumn3.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(3).ToString, 2)
                    Case ReportHeaderFields.TextColumn4.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(4).ToString, 2)
                    Case ReportHeaderFields.TextColumn5.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(5).ToString, 2)
                    Case ReportHeaderFields.TextColumn6.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(6).ToString, 2)
                    Case ReportHeaderFields.TextColumn7.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(7).ToString, 2)
                    Case ReportHeaderFields.TextColumn8.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(8).ToString, 2)
                    Case ReportHeaderFields.TextColumn9.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(9).ToString, 2)
                    Case ReportHeaderFields.TextColumn10.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(10).ToString, 2)
                    Case ReportHeaderFields.TextColumn11.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(11).ToString, 2)
                    Case ReportHeaderFields.TextColumn12.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(12).ToString, 2)
                    Case ReportHeaderFields.TextColumn13.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(13).ToString, 2)
                    Case ReportHeaderFields.TextColumn14.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(14).ToString, 2)
                    Case ReportHeaderFields.TextColumn15.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(15).ToString, 2)
                    Case ReportHeaderFields.TextColumn16.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(16).ToString, 2)
                    Case ReportHeaderFields.TextColumn17.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(17).ToString, 2)
                    Case ReportHeaderFields.TextColumn18.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(18).ToString, 2)
                    Case ReportHeaderFields.TextColumn19.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(19).ToString, 2)
                    Case ReportHeaderFields.TextColumn20.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(20).ToString, 2)
                    Case ReportHeaderFields.TextColumn21.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(21).ToString, 2)
                    Case ReportHeaderFields.TextColumn22.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(22).ToString, 2)
                    Case ReportHeaderFields.TextColumn23.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(23).ToString, 2)
                    Case ReportHeaderFields.TextColumn24.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(24).ToString, 2)
                    Case ReportHeaderFields.TextColumn25.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(25).ToString, 2)
                    Case ReportHeaderFields.TextColumn26.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(26).ToString, 2)
                    Case ReportHeaderFields.TextColumn27.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(27).ToString, 2)
                    Case ReportHeaderFields.TextColumn28.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(28).ToString, 2)
                    Case ReportHeaderFields.TextColumn29.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(29).ToString, 2)
                    Case ReportHeaderFields.TextColumn30.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(30).ToString, 2)
                    Case ReportHeaderFields.TextColumn31.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(31).ToString, 2)
                    Case ReportHeaderFields.TextColumn32.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(32).ToString, 2)
                    Case ReportHeaderFields.TextColumn33.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(33).ToString, 2)
                    Case ReportHeaderFields.TextColumn34.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(34).ToString, 2)
                    Case ReportHeaderFields.TextColumn35.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(35).ToString, 2)
                    Case ReportHeaderFields.TextColumn36.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(36).ToString, 2)
                    Case ReportHeaderFields.TextColumn37.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(37).ToString, 2)
                    Case ReportHeaderFields.TextColumn38.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(38).ToString, 2)
                    Case ReportHeaderFields.TextColumn39.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(39).ToString, 2)
                    Case ReportHeaderFields.TextColumn40.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(40).ToString, 2)
                    Case ReportHeaderFields.TextColumn41.ToString.ToUpper
                        txtField.Text = Mid(PanelListTable.Rows(0).Item(41).ToString, 2)
                End Select
            End If

        Next

    End Sub


    ''' <summary>
    ''' Sets the text of the first tab page in the viewer's internal PageView to newName. The
    ''' oldName argument is not read. If no PageView with a TabControl holding at least one page is
    ''' found, the routine returns without changing anything.
    ''' </summary>
    Public Sub ReplaceReportName(ByVal viewer As CrystalReportViewer, ByVal oldName As String, ByVal newName As String)
        ' Note that this solution is completely dependant on the visual inheritance of CrystalReportViewer.
        If viewer Is Nothing Then Throw New ArgumentNullException(NameOf(viewer) & " null")

        ' Controls are found by type name, compared case-insensitively with invariant culture,
        ' because the viewer's inner control types are reached only through its Controls tree.
        For Each control As Control In viewer.Controls
            ' find first PageView
            If String.Compare(control.[GetType]().Name, "PageView", True, CultureInfo.InvariantCulture) = 0 Then

                ' find first TabControl
                For Each control2 As Control In control.Controls
                    If String.Compare(control2.[GetType]().Name, "TabControl", True, CultureInfo.InvariantCulture) = 0 Then
                        ' The cast assumes the matched control derives from the Windows Forms
                        ' TabControl. A control whose type is only named "TabControl" would raise
                        ' InvalidCastException here.
                        Dim tabControl As TabControl = CType(control2, TabControl)
                        For Each page As TabPage In tabControl.TabPages
                            page.Text = newName
                            ' Returning inside the page loop means only the first page of the
                            ' first matching TabControl is renamed. A TabControl with no pages
                            ' lets the search continue.
                            Return
                        Next
                    End If
                Next
            End If
        Next

    End Sub

    ''' <summary>
    ''' Fills the account-label texts in the page header (Section2) and the page and "of" labels in
    ''' the footer (Section5) of a strongly typed Master report. Unlike the list-report routines, it
    ''' has no On Error statement, so a failing ReportText call or object access raises to the
    ''' caller.
    ''' </summary>
    Public Sub SetMasterReportFields(ByRef masterReport As Master)
        ' Sets the Title and date fields in the list reports based on report type
        Dim i As Integer
        Dim txtField As CrystalDecisions.CrystalReports.Engine.TextObject

        ' Set the page header and footer text
        ' Section 2 - page header
        For i = 0 To masterReport.Section2.ReportObjects.Count - 1
            ' Get each graphic control on the page
            ' Examine the field and change the dimensions based on the offset
            ' Save the maximum width and height for returning

            If TypeOf masterReport.Section2.ReportObjects.Item(i) Is CrystalDecisions.CrystalReports.Engine.TextObject Then
                txtField = masterReport.Section2.ReportObjects.Item(i)

                ' Use the adjustment to update each of the controls as needed
                ' Based on the field name, adjust the height of the
                ' control accordingly
                Select Case txtField.Name.ToUpper
                    Case MasterReportFields.TextLabelAccountNumber.ToString.ToUpper
                        ' These keys are passed as string literals, while the footer lookups below
                        ' pass numbers. Both forms go to the same ReportText routine.
                        txtField.Text = ReportText("565")
                    Case MasterReportFields.TextLabelAccountName.ToString.ToUpper
                        txtField.Text = ReportText("566")
                    Case MasterReportFields.TextLabelPanelType.ToString.ToUpper
                        txtField.Text = ReportText("567")
                    Case MasterReportFields.TextLabelContact.ToString.ToUpper
                        txtField.Text = ReportText("568")
                    Case MasterReportFields.TextLabelAddress.ToString.ToUpper
                        txtField.Text = ReportText("569")
                    Case MasterReportFields.TextLabelVoicePhone.ToString.ToUpper
                        txtField.Text = ReportText("570")
                    Case MasterReportFields.TextLabelDataPhone.ToString.ToUpper
                        txtField.Text = ReportText("571")
                End Select
            End If

        Next
        ' Section 5 page footer
        For i = 0 To masterReport.Section5.ReportObjects.Count - 1
            ' Get each graphic control on the page
            ' Examine the field and change the dimensions based on the offset
            ' Save the maximum width and height for returning
            If TypeOf masterReport.Section5.ReportObjects.Item(i) Is CrystalDecisions.CrystalReports.Engine.TextObject Then
                txtField = masterReport.Section5.ReportObjects.Item(i)

                ' Use the adjustment to update each of the controls as needed
                ' Based on the field name, adjust the height of the
                ' control accordingly
                Select Case txtField.Name.ToUpper
                    Case MasterReportFields.TextPage.ToString.ToUpper
                        txtField.Text = ReportText(950)
                    Case MasterReportFields.TextOf.ToString.ToUpper
                        txtField.Text = ReportText(951)
                End Select
            End If

        Next


    End Sub

    Public Sub GetCustomTextDetails()
        ' --------------------------------------------------------------------------------------
        '           GetCustomTextDetails
        ' This function opens the UserSelection database, then adds the CustomText
        ' information to the account information
        ' void -> void
        ' --------------------------------------------------------------------------------------
        On Error GoTo ErrRtn
        ' Records that must be closed on every path. They are tested for Nothing in the cleanup
        ' block because an early failure leaves them unset.
        Dim db As DAO.Database
        Dim rcd As DAO.Recordset
        Dim sErrMsg As String
        Dim sSQL As String
        Dim rc As Integer
        Dim bReadOnly As Boolean
        Dim lErr As Integer

        bReadOnly = False

        ' Open database
        rc = OpenSecureDB("CustomTextDetails", db, bReadOnly)
        ' Under Option Strict Off, a nonzero integer counts as True, so any nonzero return from
        ' OpenSecureDB is treated as failure.
        If rc Then
            ' The raise jumps to ErrRtn, which stores the number and resumes at ExitRtn. Because
            ' rc is still nonzero there, the number is raised again to the caller.
            Err.Raise(ERR_OPENSECUREDB)
        End If

        ' Create the SQL string
        sSQL = "Select CustomText1,CustomText2,CustomText3 from CustomTextDetails"

        ' A nonzero rc from the recordset call likewise reaches the caller as ERR_CREATEDYNAWISE.
        rc = gDbObj.CreateDynaWise(db, rcd, sSQL, 2, "Reporter", 4)
        If rc Then
            Err.Raise(ERR_CREATEDYNAWISE)
        End If

        ' Get the total number of records targeted by the dataBase
        If rcd.RecordCount > 0 Then
            ' This code needs to change once we save the strings in a language other than English
            gAcctInfo.CustomText1 = "" & rcd.Fields("CustomText1").Value
            gAcctInfo.CustomText2 = "" & rcd.Fields("CustomText2").Value
            gAcctInfo.CustomText3 = "" & rcd.Fields("CustomText3").Value
            ' The Default copies hold the loaded values. ResetGlobalVariables later clears
            ' CustomText1 to 3 but leaves these copies as loaded.
            gAcctInfo.DefaultCustomText1 = gAcctInfo.CustomText1
            gAcctInfo.DefaultCustomText2 = gAcctInfo.CustomText2
            gAcctInfo.DefaultCustomText3 = gAcctInfo.CustomText3
        End If
ExitRtn:
        On Error Resume Next
        ' Errors during cleanup are ignored so that a close failure cannot hide the original error
        ' stored in lErr.
        If Not rcd Is Nothing Then rcd.Close()
        If Not db Is Nothing Then db.Close()
        On Error GoTo 0
        ' This point is reached both on success and from ErrRtn. The handler is cleared first, so
        ' this raise goes to the caller rather than back into ErrRtn, with the number of the step
        ' that failed. While rc is zero, errors trapped by ErrRtn end the routine without reaching
        ' the caller.
        If rc Then
            Err.Raise(lErr)
        End If
        On Error Resume Next
        ' Exit Sub keeps the success path from falling through into ErrRtn.
        Exit Sub

ErrRtn:
        lErr = Err.Number
        ' Resume clears the active error and continues at the cleanup label, so the recordset and
        ' database are closed on failure as well.
        Resume ExitRtn
    End Sub

    ''' <summary>
    ''' Returns layout values to zero and display flags to False before a new report. gLoadFirstTime
    ''' is assigned twice with the same value. gDefaultHeaderHeight, gDefaultFooterHeight,
    ''' gComapareReport, the directory strings and the DefaultCustomText copies are not changed.
    ''' </summary>
    Public Sub ResetGlobalVariables()
        gHeaderHeight = 0
        gHeaderPrevVal = 0
        gFooterHeight = 0
        gFooterPrevVal = 0
        gPageHeight = 0
        gDetailSection = 0
        gTopMargin = 0
        gBottomMargin = 0
        gLoadFirstTime = False

        gDisplayLogo = False
        gAccountName = False
        gAccountNumber = False
        gAddress = False
        gContact = False
        gDataPhone = False
        gPanelType = False
        gVoicePhone = False
        gLoadFirstTime = False
        gCustomText = False
        gDisplayAccountInfo = False
        ' The check lets this run before any account information exists. Custom text is cleared
        ' only when gAcctInfo has been created.
        If gAcctInfo IsNot Nothing Then
            gAcctInfo.CustomText1 = String.Empty
            gAcctInfo.CustomText2 = String.Empty
            gAcctInfo.CustomText3 = String.Empty
        End If


    End Sub
    ''' <summary>
    ''' Turns on the eight display flags plus gLoadFirstTime and gCustomText. gDisplayAccountInfo is
    ''' not set, so after ResetGlobalVariables followed by this call it stays False.
    ''' </summary>
    Public Sub EnableAccountInfoDetails()
        gDisplayLogo = True
        gAccountName = True
        gAccountNumber = True
        gAddress = True
        gContact = True
        gDataPhone = True
        gPanelType = True
        gVoicePhone = True
        gLoadFirstTime = True
        gCustomText = True
    End Sub

    ''' <summary>
    ''' Error numbers raised with Err.Raise, as GetCustomTextDetails does with ERR_OPENSECUREDB and
    ''' ERR_CREATEDYNAWISE. Callers compare Err.Number against these. Each group steps by one, so a
    ''' new code must not reuse a value from a neighbouring group.
    ''' </summary>
    Public Const ERR_INITIALIZE As Integer = -2147215503
    Public Const ERR_SHUTDOWN As Integer = -2147215502
    Public Const ERR_INIT_ACCT_INFO As Integer = -2147215501

    ' --------------------------------------------------------------------------------------

    Public Const ERR_DISPLAY_SYSTEM_NOTE_RPT As Integer = -2147215403
    Public Const ERR_DISPLAY_ACCT_NOTE_RPT As Integer = -2147215402
    Public Const ERR_DISPLAY_COMPARE_RPT As Integer = -2147215401
    Public Const ERR_DISPLAY_LIST_RPT As Integer = -2147215400

    Public Const ERR_REPORT_PRINT As Integer = -2147215303
    Public Const ERR_READING_REPORT_INFO As Integer = -2147215302

    Public Const ERR_REPORT_EXPORT As Integer = -2147215301

    Public Const ERR_READ_MASTERREPORT_INFO As Integer = -2147215203
    Public Const ERR_READ_SUBREPORT_INFO As Integer = -2147215202
    Public Const ERR_REPORT_CREATE As Integer = -2147215201
    Public Const ERR_EXPORT_FAILED As Integer = -2147215200

    Public Const ERR_READ_REPORT_DATA As Integer = -2147215103
    Public Const ERR_READ_COMPARE_DATA As Integer = -2147215102
    Public Const ERR_READ_NOTE_DATA As Integer = -2147215101
    ''' <summary>
    ''' The read-error group runs from -2147215103 to -2147215095, one value per data kind, with the
    ''' holiday code highest.
    ''' </summary>
    Public Const ERR_READ_SC_OF_DATA As Integer = -2147215100
    Public Const ERR_READ_SC_LEGEND_DATA As Integer = -2147215099
    Public Const ERR_READ_SC_PT_TYPES_DATA As Integer = -2147215098
    Public Const ERR_READ_SC_KEYSWITCH_DATA As Integer = -2147215097
    Public Const ERR_READ_SC_ALRM_REST_DATA As Integer = -2147215096
    Public Const ERR_READ_SC_HOLIDAY_DATA As Integer = -2147215095

    ' --------------------------------------------------------------------------------------
    '                   Pegnet errors
    ' --------------------------------------------------------------------------------------

    Public Const ERR_GETPEGDEF As Integer = -2147215003
    Public Const ERR_PEGRESET As Integer = -2147215002
    Public Const ERR_PEGLOAD As Integer = -2147215001
    Public Const ERR_PIFLOAD As Integer = -2147215000
    Public Const ERR_LOADPEGPROPERTYPAGE As Integer = -2147214999

    ' --------------------------------------------------------------------------------------
    '                   DbObj errors
    ' --------------------------------------------------------------------------------------
    Public Const ERR_OPENSECUREDB As Integer = -2147214903
    Public Const ERR_CREATEDYNAWISE As Integer = -2147214902

    ''' <summary>
    ''' Window, initialisation, callback and string-setup errors occupy -2147214803 to -2147214800.
    ''' </summary>
    Public Const ERR_SETWINDOWPOS As Integer = -2147214803
    Public Const ERR_INIT_DBOBJ As Integer = -2147214802
    Public Const ERR_CALLBACK As Integer = -2147214801
    Public Const ERR_INIT_MULTI_STRING As Integer = -2147214800

    ''' <summary>
    ''' Typed Object, so calls made through this callback are bound at run time, which Option Strict
    ''' Off allows.
    ''' </summary>
    Public goClientCallback As Object

End Module
