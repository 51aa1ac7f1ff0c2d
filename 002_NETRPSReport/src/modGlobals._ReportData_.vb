Imports CrystalDecisions.Windows.Forms
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine


''' <summary>
''' All members are shared and there is one copy of each for the whole AppDomain, so a global set by
''' one caller is seen by every report built after it. Reference fields such as the collections,
''' gAcctInfo, PEG and the callback are Nothing until something assigns them.
''' </summary>
Public Module modGlobals


    Private Const mcMODULE_NAME As String = "modGlobals"

    'report defs for the master reports
    Public gcolMasterReports As Collection

    'report data for the sub reports defined within the master reports - key = field value - memory resident
    Public gcolReportData As Collection

    'detail report constants
    Public Const gcDETAIL_FIELD As String = "Field"
    'group header constants - same between all reports
    Public Const gcGRPHDR_FIELD As String = "Header"

    'tables
    Public Const gcTABLE_MASTER As String = "Master_Report"
    Public Const gcTABLE_SUB As String = "Sub_Report"

    'space between the master and sub reports
    Public Const gcVERTICAL_SPACE As Short = 180
    Public Const gcHORIZONTAL_SPACE As Short = 90
    Public Const gcSUB_HEIGHT As Short = 500

    'list names
    Public Const gcPANEL_LIST As Short = 901
    Public Const gcHISTORY_LIST As Short = 902
    Public Const gcOPERATOR_LIST As Short = 903
    Public Const gcTEMPLATE_LIST As Short = 904
    Public Const gcACTIVITY_LIST As Short = 905

    Public Const gcZONE_PT_NOTES As Short = 911
    Public Const gcACCT_NOTES As Short = 912
    Public Const gcSYSTEM_NOTES As Short = 913

    'compare report keys
    Public Const gcCOMPARE_TITLE As Short = 921
    Public Const gcCOMPARE_HDR_PARAM As Short = 922
    Public Const gcCOMPARE_HDR_ITEM As Short = 923

    'message box - yes/no prompt
    Public Const gcYES_NO_TITLE As Short = 931
    Public Const gcYES_NO_MESSAGE As Short = 932
    Public Const gcYES_NO_BTN_YES As Short = 933
    Public Const gcYES_NO_BTN_NO As Short = 934

    Public Const gcPAGE As Short = 950
    Public Const gcOF As Short = 951
    Public Const gcACCT_NUM As Short = 952
    Public Const gcPANEL_TYPE As Short = 953
    Public Const gcACCT_NAME As Short = 954
    Public Const gcCONTACT As Short = 955
    Public Const gcADDRESS As Short = 956
    Public Const gcVOICE_PHONE As Short = 957
    Public Const gcDATA_PHONE As Short = 958

    'file dialog - save as
    Public Const gcFILE_TITLE As Short = 961
    Public Const gcFILE_NAME As Short = 962
    Public Const gcFILE_SAVE As Short = 963
    Public Const gcFILE_CANCEL As Short = 964
    Public Const gcFILE_FORMAT As Short = 965
    Public Const gcFILE_APPLY As Short = 966

    'report view form titles - from resource file
    Public Const gcVIEW_TITLE As Short = 971
    Public Const gcVIEW_BTN_PRINT As Short = 972
    Public Const gcVIEW_BTN_CLOSE As Short = 973

    'all batch reports use this same resource id
    Public Const gcBATCH_TITLE As Short = 980

    'print form
    Public Const gcPRINT_TITLE As Short = 981
    Public Const gcPRINT_BTN_SELECT As Short = 982
    Public Const gcPRINT_BTN_CLEAR As Short = 983
    Public Const gcPRINT_BTN_PRINT As Short = 984
    Public Const gcPRINT_BTN_CLOSE As Short = 985
    Public Const gcPRINT_CB_FORMAT As Short = 986
    Public Const gcPRINT_STATUS_PRINT As Short = 987
    Public Const gcPRINT_STATUS_IDLE As Short = 988
    Public Const gcPRINT_STATUS_OF As Short = 989
    ''' <summary>
    ''' The print form block ends at 990, and export formats start at 992. Only 991 is free before
    ''' the two blocks overlap.
    ''' </summary>
    Public Const gcPRINT_BTN_EXPORT As Short = 990

    'export formats
    Public Enum ExportFormats
        ''' <summary>
        ''' Values are offsets from gcEF_BASE. Changing one moves the text id of that format.
        ''' </summary>
        efPDF = 0
        efRTF = 1
        efExcel = 2
        efHTML = 3
        efWord = 4
    End Enum
    ''' <summary>
    ''' Export format text ids run from 992 to 997: PDF 992, RTF 993, Excel 994, HTML 995, Text 996,
    ''' Word 997.
    ''' </summary>
    Public Const gcEF_BASE As Short = 992
    ''' <summary>
    ''' For PDF to HTML the id is gcEF_BASE plus the ExportFormats value; efExcel (2) gives 994.
    ''' </summary>
    Public Const gcEF_PDF As Short = gcEF_BASE + ExportFormats.efPDF
    Public Const gcEF_RTF As Short = gcEF_BASE + ExportFormats.efRTF
    Public Const gcEF_Excel As Short = gcEF_BASE + ExportFormats.efExcel
    Public Const gcEF_HTML As Short = gcEF_BASE + ExportFormats.efHTML
    ''' <summary>
    ''' Text has no ExportFormats member and is fixed at 996. Word is 997, so subtracting gcEF_BASE
    ''' gives the ExportFormats value only for PDF through HTML, not for efWord (4).
    ''' </summary>
    Public Const gcEF_Text As Short = gcEF_BASE + 4
    Public Const gcEF_Word As Short = gcEF_BASE + 5

    'activities
    Public Const gcACTIVITY_PRINT As Short = 1001
    ''' <summary>
    ''' Activity ids run 1001 to 1007, just below the OF report ids that start at 1101.
    ''' </summary>
    Public Const gcACTIVITY_EXPORT_PDF As Short = 1002
    Public Const gcACTIVITY_EXPORT_RTF As Short = 1003
    Public Const gcACTIVITY_VIEW As Short = 1004
    Public Const gcACTIVITY_EXPORT_EXCEL As Short = 1005
    Public Const gcACTIVITY_EXPORT_HTML As Short = 1006
    Public Const gcACTIVITY_EXPORT_TEXT As Short = 1007

    'toolbar buttons
    Public Const gcTB_PRINT As Short = 1801
    Public Const gcTB_EXPORT As Short = 1802
    Public Const gcTB_BATCH As Short = 1803

    'tooltips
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
    ''' These continue the tooltip run straight after 1864, so a new tooltip would have to take 1868
    ''' or later.
    ''' </summary>
    Public Const gcCOMPARE_PAGE As Short = 1865
    Public Const gcCOMPARE_PARAMETER As Short = 1866
    Public Const gcCOMPARE_ITEM As Short = 1867

    'KEY: ReportID_GroupHeaderID_GroupNote
    '-Reports are 0 - 8 in order of master report definition.  0 is always a list report

    'OF REPORT
    'Page Header - Title Row
    Public Const gcOF_0_0 As Short = 1101   'title - enable
    ''' <summary>
    ''' Constants with small values (1 to 33, in row order through this report) are entry numbers,
    ''' not text ids. Each one is followed by _a and _b constants that carry the entry's two text
    ''' ids. Keep the numbering consecutive; the next split entry takes 34.
    ''' </summary>
    Public Const gcOF_0_1 As Short = 1      'panel type; panel rev level; site programming level
    Public Const gcOF_0_1_a As Short = 1102 'template name - enable
    Public Const gcOF_0_1_b As Short = 1103 'revx level
    Public Const gcOF_0_2 As Short = 2      'account #; account name; report date; translation file
    Public Const gcOF_0_2_a As Short = 1104 'account #
    Public Const gcOF_0_2_b As Short = 1105 'report date as MM/DD/YYYY
    Public Const gcOF_0_3 As Short = 1106   'calender
    Public Const gcOF_0_4 As Short = 1107   'dual port
    Public Const gcOF_0_5 As Short = 1108   'auto test
    Public Const gcOF_0_6 As Short = 1109   'point activity notes
    Public Const gcOF_0_7 As Short = 1110   'auto output
    Public Const gcOF_0_8 As Short = 1111   'holidays; key switch options; victim disable; intellizone
    ''' <summary>
    ''' OF text ids are not in row order: 1204 to 1212 are spread over rows 0, 1, 2 and 8. The next
    ''' free id below the header block (1251) is therefore 1213, not 1204.
    ''' </summary>
    Public Const gcOF_0_8_a As Short = 1212 'intellizone - enable
    Public Const gcOF_0_9 As Short = 1112   'allow leading zeroes
    Public Const gcOF_0_10 As Short = 3     'call out condition
    Public Const gcOF_0_10_a As Short = 1113 'call out condition - enable
    Public Const gcOF_0_10_b As Short = 1114 'call out condition - enable
    Public Const gcOF_0_11 As Short = 4     'global Exclusions
    Public Const gcOF_0_11_a As Short = 1115 'global Exclusions - enable
    Public Const gcOF_0_11_b As Short = 1116 'global exclusions - enable
    Public Const gcOF_0_12 As Short = 1117  'E-Zone 24-hr - enable
    Public Const gcOF_0_13 As Short = 1118  'format control
    Public Const gcOF_0_14 As Short = 1119  'E-Zone option
    Public Const gcOF_0_15 As Short = 1120  'return delay

    'OF_REPORT
    'Page Header - Reporting Options Row - all enable
    Public Const gcOF_1_0 As Short = 1121   'cid reporting options (columns)
    Public Const gcOF_1_1 As Short = 1122   'reporting options (rows)
    Public Const gcOF_1_2 As Short = 5      'suppress hd alarms
    Public Const gcOF_1_2_a As Short = 1123 'suppress hd alarms - hd A/R
    Public Const gcOF_1_2_b As Short = 1124 'suppress hd alarms - other A/R
    Public Const gcOF_1_3 As Short = 6      'alarm group
    Public Const gcOF_1_3_a As Short = 1125
    Public Const gcOF_1_3_b As Short = 1126
    Public Const gcOF_1_4 As Short = 1127   'remove alarms; remove restorals
    Public Const gcOF_1_5 As Short = 1128   'log ambush reports
    Public Const gcOF_1_6 As Short = 1129   'disarm burglary
    Public Const gcOF_1_7 As Short = 1130   'reporting format
    Public Const gcOF_1_8 As Short = 7      'alarm/restore guard tour
    Public Const gcOF_1_8_a As Short = 1131 'alarm/restore guard tour - hd "alarm"
    Public Const gcOF_1_8_b As Short = 1132 'alarm/restore guard tour - hd "restore"
    Public Const gcOF_1_9 As Short = 8      'alarm/restore capture
    Public Const gcOF_1_9_a As Short = 1133
    Public Const gcOF_1_9_b As Short = 1134
    Public Const gcOF_1_10 As Short = 9     'alarm/restore object control1
    Public Const gcOF_1_10_a As Short = 1207 'alarm/restore object control1 - hd A/R
    Public Const gcOF_1_10_b As Short = 1135 'alarm/restore object control1 - other A/R
    Public Const gcOF_1_11 As Short = 1136  'enhanced recording
    Public Const gcOF_1_12 As Short = 1137  'alarm guard tour- select/time
    Public Const gcOF_1_13 As Short = 1138  'alarm restoral - select/time
    Public Const gcOF_1_14 As Short = 1139  'turn on
    Public Const gcOF_1_15 As Short = 1140  'turn off

    'OF_REPORT
    'Page Header - Line 4
    Public Const gcOF_2_0 As Short = 1141   'history transmission options - enable
    Public Const gcOF_2_1 As Short = 1142   'open device information
    Public Const gcOF_2_2 As Short = 10     'open/close schedule
    Public Const gcOF_2_2_a As Short = 1143 'open/close schedule - sun - sat (A/B)
    Public Const gcOF_2_2_b As Short = 1144 'open/close schedule - sun - sat (only B)
    Public Const gcOF_2_3 As Short = 11     'PH/PL open monitor
    Public Const gcOF_2_3_a As Short = 1145 'PH/PL open monitor - enable
    Public Const gcOF_2_3_b As Short = 1204 'PH/PL open monitor - enable
    Public Const gcOF_2_4 As Short = 12     'PH/PL close monitor
    Public Const gcOF_2_4_a As Short = 1146 'PH/PL close monitor - enable
    Public Const gcOF_2_4_b As Short = 1205 'PH/PL close monitor - enable
    Public Const gcOF_2_5 As Short = 13     'late to open
    Public Const gcOF_2_5_a As Short = 1147 'late to open - enable
    Public Const gcOF_2_5_b As Short = 1206 'late to open - enable
    Public Const gcOF_2_6 As Short = 1148   'late to close
    Public Const gcOF_2_7 As Short = 1149   'If open-Alarm; If open-Restore
    Public Const gcOF_2_8 As Short = 1150   'early to close; after close alarm; after close restore
    Public Const gcOF_2_9 As Short = 1151   'target areas
    Public Const gcOF_2_10 As Short = 1152  'closing report time
    Public Const gcOF_2_11 As Short = 14    'access denied (code unknown) CAT 1
    Public Const gcOF_2_11_a As Short = 1153 'access denied (code unknown) CAT 1 - enable
    Public Const gcOF_2_11_b As Short = 1154 'access denied (code unknown) CAT 1 - enable
    Public Const gcOF_2_12 As Short = 15    'access denied (invalid user) CAT 2
    Public Const gcOF_2_12_a As Short = 1155 'access denied (invalid user) CAT 2 - enable
    Public Const gcOF_2_12_b As Short = 1156 'access denied (invalid user) CAT 2 - enable
    Public Const gcOF_2_13 As Short = 16    'duress alarm/restore HD,ID ; select; time
    Public Const gcOF_2_13_a As Short = 1208 'duress alarm/restore HD,ID - enable
    Public Const gcOF_2_13_b As Short = 1157 'duress alarm/restore time - enable
    Public Const gcOF_2_14 As Short = 1158  'System access; dual duress
    Public Const gcOF_2_15 As Short = 1159  'cid tap request

    'OF_REPORT
    'Page Header - Line 5 - everything but first two entries in columns - enable application
    Public Const gcOF_3_0 As Short = 1160               'line isolator trouble capture
    Public Const gcOF_3_1 As Short = 17                 'line isolator trouble
    Public Const gcOF_3_1_a As Short = 1161             'line isolator trouble - alarm - enable
    Public Const gcOF_3_1_b As Short = 1162             'line isolator trouble - restore - enable
    Public Const gcOF_3_15 As Short = 18                'point trouble capture
    Public Const gcOF_3_15_a As Short = 1163            'point trouble capture - enable A
    Public Const gcOF_3_15_b As Short = 1164            'point trouble capture - enable B

    'OF_REPORT
    'Page Header - Line 6 - everything but first two entries in columns - enable application
    Public Const gcOF_4_0 As Short = 19                 'fail to report capture
    Public Const gcOF_4_0_a As Short = 1165             'fail to report capture - enable A
    Public Const gcOF_4_0_b As Short = 1166             'fail to report capture - enable B
    Public Const gcOF_4_1 As Short = 20                 'point alarm diverse reporting
    Public Const gcOF_4_1_a As Short = 1167             'point alarm diverse reporting - enable A
    Public Const gcOF_4_1_b As Short = 1168             'point alarm diverse reporting - enable B
    Public Const gcOF_4_15 As Short = 21                'cid alarm diverse reporting
    Public Const gcOF_4_15_a As Short = 1169            'cid alarm diverse reporting - enable A
    Public Const gcOF_4_15_b As Short = 1170            'cid alarm diverse reporting - enable B

    'OF_REPORT
    'Page Header - Line 7 - everything but first two entries in columns - enable application
    Public Const gcOF_5_0 As Short = 22                 'bell silence; panel reset; memberships
    Public Const gcOF_5_0_a As Short = 1171             'bell silence; panel reset; memberships - enable A
    Public Const gcOF_5_0_b As Short = 1172             'bell silence; panel reset; memberships - enable B
    Public Const gcOF_5_1 As Short = 23                 'OC alarm; reset
    Public Const gcOF_5_1_a As Short = 1173             'oc alarm; reset - alarm - enable A
    Public Const gcOF_5_1_b As Short = 1174             'oc alarm; reset - alarm - enable B
    Public Const gcOF_5_15 As Short = 24                'oc alarm; reset
    Public Const gcOF_5_15_a As Short = 1175            'oc alarm; reset - restore - enable A
    Public Const gcOF_5_15_b As Short = 1176            'oc alarm; reset - restore - enable B

    'OF_REPORT
    'Page Header - Line 8 - everything but first two entries in columns - enable application
    Public Const gcOF_6_0 As Short = 25                 'ov alarm; reset
    Public Const gcOF_6_0_a As Short = 1177             'ov alarm; reset - enable A
    Public Const gcOF_6_0_b As Short = 1178             'ov alarm; reset - enable B
    Public Const gcOF_6_1 As Short = 26                 'shared group transmitter
    Public Const gcOF_6_1_a As Short = 1179             'shared group transmitter - enable A
    Public Const gcOF_6_1_b As Short = 1180             'shared group transmitter - enable B
    Public Const gcOF_6_15 As Short = 27                'new detection device (supervisory)
    Public Const gcOF_6_15_a As Short = 1181            'new detection device (supervisory) - enable A
    Public Const gcOF_6_15_b As Short = 1182            'new detection device (supervisory) - enable B

    'OF_REPORT
    'Page Header - Line 9 - everything but first two entries in columns - enable application
    Public Const gcOF_7_0 As Short = 28                 'by pass alarm; reset
    Public Const gcOF_7_0_a As Short = 1183             'by pass alarm; reset - enable A
    Public Const gcOF_7_0_b As Short = 1184             'by pass alarm; reset - enable B
    Public Const gcOF_7_15 As Short = 29                'new detection device(supervisory)
    Public Const gcOF_7_15_a As Short = 1185            'new detection device(supervisory) - enable A
    Public Const gcOF_7_15_b As Short = 1186            'new detection device(supervisory) - enable B

    'OF_REPORT'
    'Page Header - Line 10 - everything but first two entries in columns - enable application
    Public Const gcOF_8_0 As Short = 30                 'security alarm; restore
    Public Const gcOF_8_0_a As Short = 1187             'security alarm; restore - enable A
    Public Const gcOF_8_0_b As Short = 1188             'security alarm; restore - enable B
    Public Const gcOF_8_1 As Short = 1189               'cid codes
    Public Const gcOF_8_2 As Short = 31                 'new detection device(supervisory)
    Public Const gcOF_8_2_a As Short = 1190             'new detection device(supervisory) - enable A
    Public Const gcOF_8_2_b As Short = 1191             'new detection device(supervisory) - enable B
    Public Const gcOF_8_3 As Short = 1192               'cid codes
    Public Const gcOF_8_4 As Short = 32                 'fire alarm; restore
    Public Const gcOF_8_4_a As Short = 1193             'fire alarm; restore - enable A
    Public Const gcOF_8_4_b As Short = 1209             'fire alarm; restore - enable B
    Public Const gcOF_8_5 As Short = 33                 'panic alarm; restore
    Public Const gcOF_8_5_a As Short = 1194             'panic alarm; restore - enable A
    Public Const gcOF_8_5_b As Short = 1210             'panic alarm; restore - enable B
    Public Const gcOF_8_6 As Short = 1195               'test mode; reset
    Public Const gcOF_8_7 As Short = 1196               'cid codes
    Public Const gcOF_8_8 As Short = 1197               'cid codes
    Public Const gcOF_8_9 As Short = 1198               'cid codes
    Public Const gcOF_8_10 As Short = 1199              'cid codes
    Public Const gcOF_8_11 As Short = 1200              'power failure alarm; reset
    Public Const gcOF_8_12 As Short = 1201              'cid codes
    Public Const gcOF_8_13 As Short = 1202              'cid codes
    Public Const gcOF_8_14 As Short = 1203              'Point Type Code
    Public Const gcOF_8_15 As Short = 1211

    'OF_REPORT
    'Header Definition
    Public Const gcOF_HDR_DIG1 As Short = 1251          'point global state; reporting global
    Public Const gcOF_HDR_DIG2 As Short = 1252          'point local state; reporting local
    Public Const gcOF_HDR_TYPE As Short = 1253          'pointtype attributes; cid codes; cid qualifiers
    Public Const gcOF_SEPARATOR As Short = 1254         'vertical separator
    Public Const gcOF_NULL As Short = 1255

    'ZONE POINT
    'column 0
    Public Const gcZPT_0 As Short = 1301                'Zone alpha description - dis. in hardcode report
    Public Const gcZPT_1 As Short = 1302                'zone cont operation
    Public Const gcZPT_2 As Short = 1303                'point alpha description
    ''' <summary>
    ''' The entry numbering restarts at 1 in this report, so small values here overlap those of the
    ''' OF and KSO reports. They name an entry only together with their report.
    ''' </summary>
    Public Const gcZPT_3 As Short = 1                   'local point type
    Public Const gcZPT_3_a As Short = 1304              'ei local a
    Public Const gcZPT_3_b As Short = 1305              'ei local b
    Public Const gcZPT_4 As Short = 1306                'pin data/voice zone
    Public Const gcZPT_5 As Short = 1307                'pin data point
    Public Const gcZPT_6 As Short = 1308                'pin data point output
    Public Const gcZPT_7 As Short = 1309                'tx x pin zone
    Public Const gcZPT_8 As Short = 1310                'rx y pin zone
    'column 1
    Public Const gcZPT_9 As Short = 2                   'point global type
    Public Const gcZPT_9_a As Short = 1311              'ei global a
    Public Const gcZPT_9_b As Short = 1312              'ei global b
    Public Const gcZPT_10 As Short = 1313               'open options
    Public Const gcZPT_11 As Short = 1314               'close options
    Public Const gcZPT_12 As Short = 1315               'alarm options
    Public Const gcZPT_13 As Short = 1316               'restore options
    Public Const gcZPT_14 As Short = 1317               'l/e/fc options
    ''' <summary>
    ''' 1318 is not assigned in this block; gcZPT_15 is 1319.
    ''' </summary>
    Public Const gcZPT_15 As Short = 1319               'destination information
    Public Const gcZPT_0_CHIMEMODE As Short = 1320
    Public Const gcZPT_0_24HRDOORZONE As Short = 1321

    'ZONE POINT Header Definition
    Public Const gcZPT_HDR_ZONE_PT As Short = 3         'panel logic zone and point; open/close name; trouble name; zone and point desc
    ''' <summary>
    ''' gcZPT_HDR_ZONE_PT (3) is followed by its two text ids here, not by _a and _b.
    ''' </summary>
    Public Const gcZPT_HDR_ZONE As Short = 1351
    Public Const gcZPT_HDR_POINT As Short = 1352
    Public Const gcZPT_HDR_DESC As Short = 1353

    'KSO
    Public Const gcKSO_0 As Short = 1401                'zone; point; local point type; global state option
    Public Const gcKSO_1 As Short = 1402                'open options
    Public Const gcKSO_2 As Short = 1403                'close options
    ''' <summary>
    ''' KSO entry numbers restart at 1 and run to 7 (gcKSO_HDR_ZONE_PT). The header entry is
    ''' followed by gcKSO_HDR_ZONE and gcKSO_HDR_POINT instead of _a and _b.
    ''' </summary>
    Public Const gcKSO_4 As Short = 1                   'latch status
    Public Const gcKSO_4_a As Short = 1404              'latch status - enable A
    Public Const gcKSO_4_b As Short = 1405              'latch status - enable B
    Public Const gcKSO_5 As Short = 2                   'open schedule
    Public Const gcKSO_5_a As Short = 1406              'open schedule - enable A
    Public Const gcKSO_5_b As Short = 1407              'open schedule - enable B
    Public Const gcKSO_6 As Short = 3                   'close schedule
    Public Const gcKSO_6_a As Short = 1408              'close schedule - enable A
    Public Const gcKSO_6_b As Short = 1409              'close schedule - enable B
    Public Const gcKSO_8 As Short = 1410                'KSO executed last
    Public Const gcKSO_9 As Short = 1411                'KSO pinned as of
    Public Const gcKSO_10 As Short = 1412               'door zone held for
    Public Const gcKSO_12 As Short = 4                  'door forced open
    Public Const gcKSO_12_a As Short = 1413             'door forced open - committed
    Public Const gcKSO_12_b As Short = 1414             'door forced open - suppressed
    Public Const gcKSO_13 As Short = 5                  'door held open
    Public Const gcKSO_13_a As Short = 1415             'door held open - committed
    Public Const gcKSO_13_b As Short = 1416             'door held open - suppressed
    Public Const gcKSO_14 As Short = 6                  'reader alarm
    Public Const gcKSO_14_a As Short = 1417             'reader alarm - committed
    Public Const gcKSO_14_b As Short = 1418             'reader alarm - suppressed
    Public Const gcKSO_15 As Short = 1419               'pretrip delay

    'KSO Header Definition
    Public Const gcKSO_HDR_OPTIONS As Short = 1451      'description; group; mode
    Public Const gcKSO_HDR_ZONE_PT As Short = 7         'zone and point descriptions
    Public Const gcKSO_HDR_ZONE As Short = 1452
    Public Const gcKSO_HDR_POINT As Short = 1453
    Public Const gcKSO_NULL As Short = 1454

    'ARO
    Public Const gcARO_0 As Short = 1501                'area name; visual zone 1; alarm; restore
    Public Const gcARO_1 As Short = 1502                'area press option
    Public Const gcARO_2 As Short = 1503                'shared group
    Public Const gcARO_3 As Short = 1504                'point group 1: group output, page zone
    Public Const gcARO_4 As Short = 1505                'point group 2: CCTV and disarm
    Public Const gcARO_5 As Short = 1506                'arm/disarm type

    'ARO Header Definition
    Public Const gcARO_HDR_OPTIONS As Short = 1551      'area group; mode; lines of text; CCTV
    Public Const gcARO_HDR_DESC As Short = 1552         'area desc; button ID; button label; visual zone 1; visual zone 2; area page

    'ERROR LEGEND
    'ON - point
    Public Const gcSEE_LEGEND_POINT As Short = 1601
    'ON - zone
    Public Const gcSEE_LEGEND_ZONE As Short = 1602

    ''' <summary>
    ''' Shared by every report in the process; it is Nothing until set.
    ''' </summary>
    Public gAcctInfo As clsAccountInfo

#Region "Public use CR XI SDK custom events"
    ''' <summary>
    ''' These event numbers are separate from the text ids, though 33 also appears as an OF entry
    ''' number.
    ''' </summary>
    Public Const gcPREVIEW_EVENT As Short = 33
    Public Const gcPRINT_EVENT As Short = 34
#End Region

#Region "Public notes constants - could be combined"

    'panel notes fields
    Public Const gcPN_FIELD_HEADER As String = "NoteHeader"
    Public Const gcPN_FIELD_MEMO As String = "Memo"
    Public Const gcPN_FIELD_TYPE As String = "NoteTypeID"
    Public Const gcPN_FIELD_NAME As String = "Name"
    Public Const gcPN_FIELD_PANEL_ID As String = "PanelGUID"

    'panel note Types
    Public Const gcPN_NOTE_TYPE_ZONE_PT As Short = 1
    Public Const gcPN_NOTE_TYPE_ACCOUNT As Short = 2
    Public Const gcPN_NOTE_TYPE_SYSTEM As Short = 3

    Public Const gcNOTE_HEADER_COL As Short = 1
    Public Const gcNOTE_FIELD_COL As Short = 2

#End Region

#Region "Public constants - could make many of these private"

    'non-report tables
    Public Const gcTABLE_PANEL As String = "PANEL"
    Public Const gcTABLE_PANELNOTES As String = "PANELNOTES"

#End Region

#Region "Public PEG settings"

    ''' <summary>
    ''' PEG and ppCurrent are process-wide and start as Nothing.
    ''' </summary>
    Public PEG As PEGDLL.clsPEG
    Public ppCurrent As PEGDLL.clsPropertyPage

#End Region

#Region "Constants and variables that can be controlled from the outside"

    ' derives from TestRig
    Public gWarningLevel As Short
    Public gPIFDataDir As String
    Public gErrObj As Object 'ErrObject

    ' derives from MediaDir - cannot see a need for a separate one
    Public gPEGDataDir As String

#End Region

#Region "Constants needed to run DAO Windows"

    'Secure Access Database filespecs for DAO Model
    Public gExportReportDir As String       ' "C:\Rps\ReportExport"
    Public gExportReportDrive As String     ' "C:"

    'Application mode flag; turned on by -EXECUTEMODE command line switch.
    Public gAppMode As Short
    ' Client callback reference
    Public goClientCallback As Object

    ''START CLASS IMPLEMENTATION
#Region "Constants needed for Implementing Classes"
    Public Const SUCCESS As Short = 0
    Public Const APP_NAME As String = "RPS"
#End Region
#Region "Constants needed to locate application resources"
    ''' <summary>
    ''' Resource ids for images, distinct from the text ids above.
    ''' </summary>
    Public Const gcRES_LOGO As Short = 101
    Public Const gcRES_EXCL As Short = 101
    Public Const gcRES_EXPORT As Short = 103
    Public Const gcRES_BATCH As Short = 102
    Public Const gcRES_BOOK As Short = 104
#End Region
#Region "Error constants"
    ''' <summary>
    ''' Each error number is vbObjectError (-2147221504) + 6000 + a code. For example,
    ''' ERR_INITIALIZE = -2147221504 + 6001 = -2147215503. The hundreds digit of the code marks the
    ''' area: 0xx setup, 1xx display, 2xx form, 3xx clsReportInfo, 4xx clsReportData, 5xx
    ''' CreateReportData, 6xx database, 7xx the remaining helpers. Keep codes unique across the
    ''' module so two failures never share a number.
    ''' </summary>
    Public Const ERR_INITIALIZE As Integer = vbObjectError + 6000 + 1
    Public Const ERR_SHUTDOWN As Integer = vbObjectError + 6000 + 2
    Public Const ERR_INIT_ACCT_INFO As Integer = vbObjectError + 6000 + 3
    Public Const ERR_DISPLAY_SYSTEM_NOTE_RPT As Integer = vbObjectError + 6000 + 101
    Public Const ERR_DISPLAY_ACCT_NOTE_RPT As Integer = vbObjectError + 6000 + 102
    Public Const ERR_DISPLAY_COMPARE_RPT As Integer = vbObjectError + 6000 + 103
    Public Const ERR_DISPLAY_LIST_RPT As Integer = vbObjectError + 6000 + 104
    ' used in the form...
    Public Const ERR_REPORT_PRINT As Integer = vbObjectError + 6000 + 201
    Public Const ERR_READING_REPORT_INFO As Integer = vbObjectError + 6000 + 202
    Public Const ERR_REPORT_EXPORT As Integer = vbObjectError + 6000 + 203
    ' used in clsReportInfo
    Public Const ERR_READ_MASTERREPORT_INFO As Integer = vbObjectError + 6000 + 301
    Public Const ERR_READ_SUBREPORT_INFO As Integer = vbObjectError + 6000 + 302
    Public Const ERR_REPORT_CREATE As Integer = vbObjectError + 6000 + 303
    Public Const ERR_EXPORT_FAILED As Integer = vbObjectError + 6000 + 304
    ' used in clsReportData
    Public Const ERR_READ_REPORT_DATA As Integer = vbObjectError + 6000 + 401
    Public Const ERR_READ_COMPARE_DATA As Integer = vbObjectError + 6000 + 402
    Public Const ERR_READ_NOTE_DATA As Integer = vbObjectError + 6000 + 403
    Public Const ERR_READ_SC_OF_DATA As Integer = vbObjectError + 6000 + 404
    ' used by new key switch objects
    Public Const ERR_READ_SC_LEGEND_DATA As Integer = vbObjectError + 6000 + 405
    Public Const ERR_READ_SC_PT_TYPES_DATA As Integer = vbObjectError + 6000 + 406
    Public Const ERR_READ_SC_KEYSWITCH_DATA As Integer = vbObjectError + 6000 + 407
    Public Const ERR_READ_SC_ALRM_REST_DATA As Integer = vbObjectError + 6000 + 408
    Public Const ERR_READ_SC_HOLIDAY_DATA As Integer = vbObjectError + 6000 + 409
#End Region
#Region "Error constants - CreateReportData"
    Public Const ERR_GETPEGDEF As Integer = vbObjectError + 6000 + 501
    Public Const ERR_PEGRESET As Integer = vbObjectError + 6000 + 502
    Public Const ERR_PEGLOAD As Integer = vbObjectError + 6000 + 503
    Public Const ERR_PIFLOAD As Integer = vbObjectError + 6000 + 504
    Public Const ERR_LOADPEGPROPERTYPAGE As Integer = vbObjectError + 6000 + 505
#End Region
#Region "Error constants - OpenDatabase"
    Public Const ERR_OPENSECUREDB As Integer = vbObjectError + 6000 + 601
    Public Const ERR_CREATEDYNAWISE As Integer = vbObjectError + 6000 + 602
#End Region
#Region "Error constants - CenterForm"
    ''' <summary>
    ''' The 7xx codes run 701 to 704 across several regions, so the next helper error is 705.
    ''' </summary>
    Public Const ERR_SETWINDOWPOS As Integer = vbObjectError + 6000 + 701
#End Region
#Region "Error constants - InitializeDBObj"
    Public Const ERR_INIT_DBOBJ As Integer = vbObjectError + 6000 + 702
#End Region
#Region "Error constants - Client Callback Initialize"
    Public Const ERR_CALLBACK As Integer = vbObjectError + 6000 + 703
#End Region
    'Multi-string Controls
    Public Const ERR_INIT_MULTI_STRING As Integer = vbObjectError + 6000 + 704

    ''' <summary>
    ''' Sets the text of the first tab page of the viewer's group tree tab control to newName. The
    ''' controls are found by runtime type name, compared ignoring case: a PageView child of the
    ''' viewer, then a TabControl child of that. If no such pair with at least one page exists, the
    ''' method returns without change and without error.
    ''' </summary>
    Public Sub ReplaceReportName(ByVal viewer As CrystalReportViewer, ByVal oldName As String, ByVal newName As String)
        'This routine replaces the OEM text on the report viewer with more 
        'suitable report name when it is showed as "Compare" instead of "Compare Report" 

        If viewer Is Nothing Then
            ' A null viewer fails before any control is touched.
            Throw New ArgumentNullException("viewer null")
        End If
        ' Get the report viewer's controls.
        For Each ctl1 As Control In viewer.Controls
            ' Get a collection's page view if this is the page view.
            If String.Compare(ctl1.GetType().Name, "PageView", True, System.Globalization.CultureInfo.InvariantCulture) = 0 Then
                ' Loop over the controls on the page view.
                For Each ctl2 As Control In ctl1.Controls
                    ' Get a group tree's tree control if this is the
                    ' tabbed group tree.
                    If String.Compare(ctl2.GetType().Name, "TabControl", True, System.Globalization.CultureInfo.InvariantCulture) = 0 Then
                        Dim tabControl As TabControl
                        ' The cast runs only after the type name matched "TabControl". A control
                        ' whose type has that name but does not derive from TabControl would raise
                        ' InvalidCastException here.
                        tabControl = CType(ctl2, TabControl)
                        ' Loop over the pages on the tab control.
                        For Each page As TabPage In tabControl.TabPages
                            page.Text = newName
                            ' This Return sits inside the page loop, so only the first page of the
                            ' first matching TabControl is renamed. Other pages and other tab
                            ' controls keep their text. A matching TabControl with no pages runs
                            ' no pass, and the scan moves on to the next control.
                            Return
                        Next page
                    End If
                Next ctl2
            End If
        Next ctl1
    End Sub

#End Region

#Region "Enumerators used in the module - to name constants passed as input"

    ''' <summary>
    ''' Implicit values 0, 1 and 2 in declaration order.
    ''' </summary>
    Private Enum CompareReportFields
        Text_Page
        Text_Parameter
        Text_Item
    End Enum

    ''' <summary>
    ''' Implicit values start at 0, so TextColumn1 is 0 and TextColumn31 is 30; the number in a name
    ''' is one more than its value.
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
    End Enum

    ''' <summary>
    ''' pfNone is 0 and the others are 1 to 5 in declaration order. Inserting a member shifts the
    ''' values of all those after it, which matters wherever the values are stored or compared as
    ''' numbers.
    ''' </summary>
    Public Enum PanelFamilies
        pfNone
        pfSelneren6412
        pfDS7240
        pfTeltavio7240
        pfUK7240
        pfINT7240
    End Enum

#End Region

    ''' <summary>
    ''' Relabels the master report from the report text table. Only TextObjects in Section2 and
    ''' Section5 are touched. A name that matches no MasterReportFields member keeps the text it has
    ''' in the report design.
    ''' </summary>
    Public Sub SetMasterReportFields(ByRef masterReport As Master)

        'master report fields
        Dim r As Integer
        Dim relabelTextField As TextObject
        Dim fieldName As String

        ' The index runs from 0 to Count - 1, so an empty section runs no pass. Objects that are
        ' not TextObject, such as fields or lines, are skipped.
        For r = 0 To masterReport.Section2.ReportObjects.Count - 1
            If TypeOf masterReport.Section2.ReportObjects(r) Is TextObject Then
                relabelTextField = CType(masterReport.Section2.ReportObjects(r), TextObject)
                ' Both sides are upper-cased, so "textLabelAccountNumber" in the designer still
                ' matches. Renaming a report object or an enum member stops the match with no
                ' error, and that label keeps its design text.
                fieldName = relabelTextField.Name.ToUpper

                If fieldName = MasterReportFields.TextLabelAccountNumber.ToString.ToUpper Then
                    ' These header labels use text ids 565 to 571, a different range from
                    ' gcACCT_NUM to gcDATA_PHONE (952 to 958). CInt of the literal gives the same
                    ' Integer as writing 565 directly.
                    relabelTextField.Text = modReporterFunctions.ReportText(CInt("565"))
                ElseIf fieldName = MasterReportFields.TextLabelAccountName.ToString.ToUpper Then
                    relabelTextField.Text = modReporterFunctions.ReportText(CInt("566"))
                ElseIf fieldName = MasterReportFields.TextLabelPanelType.ToString.ToUpper Then
                    relabelTextField.Text = modReporterFunctions.ReportText(CInt("567"))
                ElseIf fieldName = MasterReportFields.TextLabelContact.ToString.ToUpper Then
                    relabelTextField.Text = modReporterFunctions.ReportText(CInt("568"))
                ElseIf fieldName = MasterReportFields.TextLabelAddress.ToString.ToUpper Then
                    relabelTextField.Text = modReporterFunctions.ReportText(CInt("569"))
                ElseIf fieldName = MasterReportFields.TextLabelVoicePhone.ToString.ToUpper Then
                    relabelTextField.Text = modReporterFunctions.ReportText(CInt("570"))
                ElseIf fieldName = MasterReportFields.TextLabelDataPhone.ToString.ToUpper Then
                    relabelTextField.Text = modReporterFunctions.ReportText(CInt("571"))
                End If
            End If
        Next r

        ' The same lookup is repeated for Section5; r is reset by the For.
        For r = 0 To masterReport.Section5.ReportObjects.Count - 1
            'Text Page
            If TypeOf masterReport.Section5.ReportObjects(r) Is TextObject Then
                relabelTextField = CType(masterReport.Section5.ReportObjects(r), TextObject)
                fieldName = relabelTextField.Name.ToUpper

                ' These labels use gcPAGE (950) and gcOF (951).
                If fieldName = MasterReportFields.TextPage.ToString.ToUpper Then
                    relabelTextField.Text = modReporterFunctions.ReportText(gcPAGE)
                ElseIf fieldName = MasterReportFields.TextOf.ToString.ToUpper Then
                    relabelTextField.Text = modReporterFunctions.ReportText(gcOF)
                End If
            End If
        Next r


    End Sub
End Module
