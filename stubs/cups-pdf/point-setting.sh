#!/bin/sh
# Part of the PDFCreator stand-in set-up: points the program's setting pdfCreatorOutputFileName
# (My.Settings, application scope; default "C:\PDFCreator Output\document.pdf") at the file that
# stubs/cups-pdf/postprocess.sh writes, by adding it to the built "Shift plan.exe.config".
#   usage: point-setting.sh "<path to Shift plan.exe.config>" [PDF target path]
# The target defaults to the one setup.sh wrote to /etc/cups/shiftplan-pdf-target.
set -e
config=$1
target=${2:-$(head -n 1 /etc/cups/shiftplan-pdf-target)}
/usr/bin/python3 - "$config" "$target" <<'PY'
import re, sys
from xml.sax.saxutils import escape
path, target = sys.argv[1], sys.argv[2]
text = open(path, encoding="utf-8").read()
text = re.sub(r"\s*<configSections>.*?</configSections>", "", text, flags=re.S)
text = re.sub(r"\s*<applicationSettings>.*?</applicationSettings>", "", text, flags=re.S)
asm = "System, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089"
sections = ('\n  <configSections>\n    <sectionGroup name="applicationSettings" type="System.Configuration.ApplicationSettingsGroup, ' + asm + '">\n'
            '      <section name="Shift_plan.My.MySettings" type="System.Configuration.ClientSettingsSection, ' + asm + '" requirePermission="false" />\n'
            '    </sectionGroup>\n  </configSections>')
settings = ('  <applicationSettings>\n    <Shift_plan.My.MySettings>\n      <setting name="pdfCreatorOutputFileName" serializeAs="String">\n'
            '        <value>' + escape(target) + '</value>\n      </setting>\n    </Shift_plan.My.MySettings>\n  </applicationSettings>\n')
text = re.sub(r"<configuration>", lambda m: m.group(0) + sections, text, count=1)
text = text.replace("</configuration>", settings + "</configuration>")
open(path, "w", encoding="utf-8").write(text)
PY
