# 004 FirmwareUpdate: what the wizard reads from the install folder (RPS.sys with the language, the
# images in Resources, the PIF data files of the panel types in Database), and the start's data: the
# account of a B5512 panel (type 74, firmware 2.01) with the firmware files of its group, each
# record encrypted as CCrypt does (crypt, 10-brateza.sh), and the panel types 74-76 and the 79-81
# they convert to (the tests use these too), seeded with scripts/sql.cs (sql, 40-cellular.sh).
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
while read -r guid description group subtype version; do
    sql 'INSERT INTO Firmware (GUID, FileName, Version, Description, GroupId, data) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)' \
        "$guid" "${description%%/*}_$version.kfw" "$version" "$description" "$group" "$(firmware_record "$subtype" "$version")"
done <<ROWS
5b0e7a2c-1d3f-4e6a-8b9c-0a1b2c3d4e01 B5512/B4512 21 US1B 2.03.010
5b0e7a2c-1d3f-4e6a-8b9c-0a1b2c3d4e02 B5512/B4512 21 US1B 3.02.000
5b0e7a2c-1d3f-4e6a-8b9c-0a1b2c3d4e03 B426 41 B426 1.02.000
ROWS
sql 'INSERT INTO PanelGroup (GroupId, Display_Name, Firmware_Type, ParentGroupId) VALUES (@p0, @p1, @p2, NULL)' 21 B5512/B4512 PNL
sql 'INSERT INTO PanelGroup (GroupId, Display_Name, Firmware_Type, ParentGroupId) VALUES (@p0, @p1, @p2, @p3)' 41 B426 MOD 21
for type in 74:B5512 75:B4512 76:B3512 79:B5512_V2 80:B4512_V2 81:B3512_V2; do
    sql 'INSERT INTO Panels (PanelTypeID, PIFDataFile, IsCellularSupported, IsCloudSupported) VALUES (@p0, @p1, 1, 1)' "${type%%:*}" "${type#*:}.dat"
done
sql 'INSERT INTO Panel (GUID, paneltype, ConnectionType, ROMRevision, Name, PanelSource, PifDataFile, Template, AccountID) VALUES (@p0, 74, 0, @p1, @p2, 0, @p3, @p4, @p5)' \
    $FIRMWARE_PANEL 2.01.000 Lobby 00000001.dat '' '1234,,00000000,DB42,141E'
sql 'INSERT INTO DAT (GUID, Data) VALUES (@p0, @p1)' $FIRMWARE_PANEL "$(python3 -c "print(('Lobby B5512 account ' * 120)[:2048], end='')")"
sql 'INSERT INTO Areas (PanelGUID, AreaNumber, AccountID) VALUES (@p0, 1, @p1)' $FIRMWARE_PANEL 1234
sql 'INSERT INTO PanelNotes (PanelGUID, NoteTypeID, NoteHeader, Memo) VALUES (@p0, 2, @p1, @p2)' $FIRMWARE_PANEL 'Panel Note' 'Front desk panel'
