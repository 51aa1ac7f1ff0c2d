# 004 FirmwareUpdate: what the wizard reads from the install folder (RPS.sys with the language, the
# images in Resources, the PIF data files of the panel types in Database), and the start's data: the
# account of a B5512 panel (type 74, firmware 2.01) with the firmware files of its group, each
# record encrypted as CCrypt does (crypt, 10-brateza.sh), and the panel types 74-76 and the 79-81
# they convert to (the tests use these too), loaded with Mono's SQL client (sqlsharp).
FIRMWARE_PANEL=0d6f4f0e-6a1b-4c2a-9f3e-2b7c5d8e1a40
mkdir -p "$RUN/install/Resources" "$RUN/install/Database" "$RUN/install/PanelPrefab" "$RUN/install/Help"
# The code joins the folder and the image name with a backslash, and libgdiplus opens that path as
# given (MONO_IOMAP does not reach it), so each image also stands under that literal name.
for image in "$ROOT"/004_FirmwareUpdate/Resources/*; do
    cp "$image" "$RUN/install/Resources/"
    cp "$image" "$RUN/install\\Resources\\${image##*/}"
done
printf '[Installation]\r\nLangId=1033\r\n' >"$RUN/install/RPS.sys"
for type in B5512_V2 B4512_V2 B3512_V2; do
    python3 -c "print(('$type PIF data ' * 300)[:4096], end='')" >"$RUN/install/Database/$type.dat"
done
# A firmware record: its header tags, then after <ComponentEnd,APPL> and a '*' the 1000-character image.
firmware_record() { # <SubType> <version>
    crypt "<SubType,$1><HWMin,1><HWMax,9><ImageOffsetFirst,0><ImageLength,1000><ComponentEnd,APPL>*$(python3 -c "print(('$1 firmware $2 ' * 60)[:1000], end='')")"
}
{
    printf '%s\n' '\provider sqlclient' "\\connectionstring Server=127.0.0.1,$SQL_PORT;Database=RPS;User Id=rps;Password=rps" '\open'
    cat <<SQL
INSERT INTO PanelGroup VALUES (21, 'B5512/B4512', 'PNL', NULL);
INSERT INTO PanelGroup VALUES (41, 'B426', 'MOD', 21);
INSERT INTO Firmware VALUES ('5b0e7a2c-1d3f-4e6a-8b9c-0a1b2c3d4e01', 'B5512_02_03_010.kfw', '2.03.010', 'B5512/B4512', 21, '$(firmware_record US1B 2.03.010)');
INSERT INTO Firmware VALUES ('5b0e7a2c-1d3f-4e6a-8b9c-0a1b2c3d4e02', 'B5512_03_02_000.kfw', '3.02.000', 'B5512/B4512', 21, '$(firmware_record US1B 3.02.000)');
INSERT INTO Firmware VALUES ('5b0e7a2c-1d3f-4e6a-8b9c-0a1b2c3d4e03', 'B426_01_02_000.kfw', '1.02.000', 'B426', 41, '$(firmware_record B426 1.02.000)');
INSERT INTO Panels VALUES (74, 'B5512.dat', 1, 1);
INSERT INTO Panels VALUES (75, 'B4512.dat', 1, 1);
INSERT INTO Panels VALUES (76, 'B3512.dat', 1, 1);
INSERT INTO Panels VALUES (79, 'B5512_V2.dat', 1, 1);
INSERT INTO Panels VALUES (80, 'B4512_V2.dat', 1, 1);
INSERT INTO Panels VALUES (81, 'B3512_V2.dat', 1, 1);
INSERT INTO Panel VALUES ('$FIRMWARE_PANEL', 74, 0, 0, '2.01.000', 'Lobby', 0, '00000001.dat', '', '1234,,00000000,DB42,141E');
INSERT INTO DAT VALUES ('$FIRMWARE_PANEL', '$(python3 -c "print(('Lobby B5512 account ' * 120)[:2048], end='')")');
INSERT INTO Areas VALUES ('$FIRMWARE_PANEL', 1, '1234');
INSERT INTO PanelNotes VALUES ('$FIRMWARE_PANEL', 2, 'Panel Note', 'Front desk panel');
SQL
    echo '\q'
} | sqlsharp >"$RUN/firmware-data.log" 2>&1
if grep -q Error "$RUN/firmware-data.log"; then cat "$RUN/firmware-data.log"; return 1; fi
