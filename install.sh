#!/usr/bin/env bash
# install.sh DIR: lays out a sample install of the built programs in DIR (the start menu in DIR,
# the mathematics program with its sample data in DIR/Mathematics) and writes the registry
# settings that the product's installer writes, into Mono's file-based registry
# ($MONO_REGISTRY_PATH, default /etc/mono/registry, and $HOME/.mono/registry).
# Run the README's build command first. CONFIGURATION picks the build output (default Debug).
set -euo pipefail
[ $# -eq 1 ] || { echo "usage: $0 DIR" >&2; exit 2; }
HERE=$(cd "$(dirname "$0")" && pwd)
DIR=$(realpath -m "$1")
CONF=${CONFIGURATION:-Debug}
SUBJ="$DIR/Mathematics"
DATA="$HERE/003_Xam07MS/data"
mkdir -p "$SUBJ" "$DIR/Temp" "$DIR/Data2003" "$DIR/Data2006"
cp -r "$HERE/002_XamMenu2007/src/bin/$CONF/net48/." "$DIR/"
cp -r "$HERE/003_Xam07MS/src/bin/$CONF/net48/." "$SUBJ/"

# Sample index databases (SQLite files under the names the program gives them)
if [ -f "$DATA/Index.sql" ]; then
  rm -f "$SUBJ/Index.mdb" "$SUBJ/Index_Master.mdb"
  sqlite3 "$SUBJ/Index.mdb" < "$DATA/Index.sql"
  cp "$SUBJ/Index.mdb" "$SUBJ/Index_Master.mdb"
fi
# Sample question material and templates: year folders and the template folder
[ -d "$DATA/files" ] && cp -r "$DATA/files/." "$DIR/"

# Writes one registry key of Mono's file registry: HIVE_DIR KEY_PATH NAME=VALUE...
regkey() {
  local d="$1/$(printf '%s' "$2" | tr 'A-Z\\' 'a-z/')"; shift 2
  mkdir -p "$d"
  {
    echo "<values>"
    local kv n v
    for kv in "$@"; do
      n=${kv%%=*}; v=${kv#*=}
      v=${v//&/&amp;}; v=${v//</&lt;}; v=${v//>/&gt;}
      printf '<value name="%s"\ntype="string">%s</value>\n' "$n" "$v"
    done
    echo "</values>"
  } > "$d/values.xml"
}
HKLM="${MONO_REGISTRY_PATH:-/etc/mono/registry}/LocalMachine"
HKCU="$HOME/.mono/registry/CurrentUser"
KEY='SOFTWARE\LANRILOR\XAM2007'
# DataDir00..07: the sample years 2003 and 2006 are set up, the others are not.
regkey "$HKLM" "$KEY" "InstallDirMain=$DIR/"
regkey "$HKLM" "$KEY\\Mathematics" "InstallDir=$SUBJ/" "TempDir=$DIR/Temp" \
  "DataDir00=" "DataDir01=" "DataDir02=" "DataDir03=$DIR/Data2003" "DataDir04=" "DataDir05=" \
  "DataDir06=$DIR/Data2006" "DataDir07=" "SourceDir=$DIR/Source"
regkey "$HKLM" "$KEY\\Mathematics\\INFO" "COMPANYNAME=Sample School" "ProductName=Xam2007 数学" \
  "ProductVersion=1.00.0000" "USERNAME=Sample User" "USERID=" "REGKEY="
regkey "$HKCU" "$KEY\\Mathematics" "WpApp=Word" "InstallFlag=1" "DefaultTemplate=B5縦-無地.dot" \
  "IndexSelect=Normal" "Select00=False" "Select01=False" "Select02=False" "Select03=True" \
  "Select04=False" "Select05=False" "Select06=True" "Select07=False" "TestMakeOption=Auto" \
  "TestMakeRecord=yes" "TestMondaiOrder=0" "TestOutputInfo=1100000" "WebUpdateMode=3" \
  "WebUpdateFile=10011111" "UserLevel=normal"
echo "installed in $DIR"
