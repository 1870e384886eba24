#!/bin/sh
# Stand-in for installing a PDF viewer and a spreadsheet program on Windows: registers the
# stand-ins pdf-viewer and spreadsheet (beside this script) under the keys the program looks for,
# HKCR\.pdf and HKCR\Excel.Application\CurVer (which show Print partial and Excel export), with
# the file classes' open commands (HKCR\<class>\shell\open\command) that xdg-open runs.
# Mono keeps HKCR in files, in its machine store: $MONO_REGISTRY_PATH (default
# /etc/mono/registry)/ClassesRoot, a folder a key (lower case), its values in values.xml.
root="${MONO_REGISTRY_PATH:-/etc/mono/registry}/ClassesRoot"
here=$(cd "$(dirname "$0")" && pwd)
key() {
  mkdir -p "$root/$1" &&
  printf '<values>\n<value name="" type="string">%s</value>\n</values>\n' "$2" > "$root/$1/values.xml"
}
key .pdf pdffile &&
key pdffile/shell/open/command "$here/pdf-viewer" &&
key .xml excel.sheet &&
key excel.sheet/shell/open/command "$here/spreadsheet" &&
key excel.application/curver Excel.Application.16
