# 002 NETRPSReport: the report database (the SQLite file RPSReports.db made from
# 002_NETRPSReport/data/RPSReports.sql), the report windows' toolbar images (ToolbarControl reads
# them from the Resources folder of CGlobalSettings.GetResxFolder(), the install folder) and the
# report settings of Setup.
mkdir -p "$RUN/database" "$RUN/reports" "$INSTALL/Resources"
rm -f "$RUN/database/RPSReports.db"
python3 -c 'import sqlite3, sys; c = sqlite3.connect(sys.argv[1]); c.executescript(open(sys.argv[2]).read()); c.commit()' \
    "$RUN/database/RPSReports.db" "$ROOT/002_NETRPSReport/data/RPSReports.sql"
resgen "$ROOT/002_NETRPSReport/src/Resources/ToolbarImagesReports.resx" "$INSTALL/Resources/ToolbarImagesReports.resources" >/dev/null
python3 "$ROOT/scripts/reg.py" 'HKLM\SOFTWARE\Ixdalin\RPS\Setup' PIFDataDir string "$RUN/database" \
    PEGDefDir string "$ROOT/stubs/PEGDLL/Pegdefs" ExportReportDir string "$RUN/reports"
