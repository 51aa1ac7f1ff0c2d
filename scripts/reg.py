#!/usr/bin/env python3
"""Seeds values into Mono's file registry, the Windows registry of a run.

Usage: reg.py KEY NAME TYPE VALUE [NAME TYPE VALUE ...]
KEY is HKLM\\... (kept under $MONO_REGISTRY_PATH/LocalMachine) or HKCU\\... (Mono keeps it under
~/.mono/registry/CurrentUser). TYPE is Mono's: string, int, expand, string-array (values split on
'|'), bytearray (value in hex). Values already in the key stay unless named again.
"""
import base64, os, sys, xml.etree.ElementTree as ET

hive, _, path = sys.argv[1].partition('\\')
root = {'HKLM': os.path.join(os.environ['MONO_REGISTRY_PATH'], 'LocalMachine'),
        'HKCU': os.path.expanduser('~/.mono/registry/CurrentUser')}[hive]
folder = os.path.join(root, *path.lower().split('\\'))
os.makedirs(folder, exist_ok=True)
file = os.path.join(folder, 'values.xml')
values = ET.parse(file).getroot() if os.path.exists(file) else ET.Element('values')
args = sys.argv[2:]
for name, kind, value in zip(args[0::3], args[1::3], args[2::3]):
    for old in values.findall('value'):
        if old.get('name') == name:
            values.remove(old)
    item = ET.SubElement(values, 'value', name=name, type=kind)
    if kind == 'string-array':
        for part in value.split('|'):
            ET.SubElement(item, 'string').text = part
    elif kind == 'bytearray':
        item.text = base64.b64encode(bytes.fromhex(value)).decode()
    else:
        item.text = value
ET.ElementTree(values).write(file, encoding='unicode')
