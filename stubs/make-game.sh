#!/usr/bin/env bash
# Stand-in game folder for Zenlerio (the game itself is not rebuilt): lays one out at the path
# given. monster.exe is a script padded to the exact size of the "MTM2 Patched" edition (2925568
# bytes); when started it records in monster-ran.txt that it ran and in which folder, and lists
# the pods of the pod.ini it finds there. Pods are empty files.
set -eu
game=${1:?usage: make-game.sh FOLDER}
mkdir -p "$game/system" "$game/Stock" "$game/Fixes" "$game/ini"

cat > "$game/monster.exe" <<'SCRIPT'
#!/bin/sh
{ echo "monster.exe ran in $(pwd)"; [ -f pod.ini ] && tail -n +2 pod.ini | tr -d '\r'; } > monster-ran.txt
exit 0
SCRIPT
size=$(stat -c %s "$game/monster.exe")
{ printf '#'; head -c $((2925568 - size - 2)) /dev/zero | tr '\0' ' '; echo; } >> "$game/monster.exe"
chmod +x "$game/monster.exe"

printf '%s\r\n' '[Fonts]' 'gOSFontUseGlobal=1' 'gOSFontUse_SmallLCD=1' 'gOSFontUse_Small=0' \
  'gOSFontUse_Medium=1' 'gOSFontUse_Large=0' 'gOSFontName_SmallLCD=Arial,Arial,Arial' \
  'gOSFontName_Small=Arial,Arial,Arial' 'gOSFontName_Medium=Arial,Arial,Arial Bold' \
  'gOSFontName_Large=Arial,Arial,Arial Bold' 'gOSFontSize_SmallLCD=-9,-9,-16' \
  'gOSFontSize_Small=-9,-9,-16' 'gOSFontSize_Medium=-10,-10,-16' 'gOSFontSize_Large=-10,-10,-26' \
  'gLocalizationFile=UI\MTM2.loc' '' '[Game]' 'podLimit=24' 'kookyHornFlag=1' \
  'latencyDisplay=2' 'showHiddenTrack=0' > "$game/system/Monster.ini"

touch "$game/Fixes/fixmore4.pod"
for pod in startup music sound truck2 cockpit ui tpark alaska junk crazy98 snake main aztec \
           outback rockqry baja summit1 summit2 summit3; do
  touch "$game/Stock/$pod.pod"
done
for pod in mudpit dunes canyon quarry arctic; do touch "$game/$pod.pod"; done

printf '%s\r\n' 3 mudpit.pod dunes.pod 'Stock\startup.pod' > "$game/pod.ini"
printf '%s\r\n' 3 canyon.pod quarry.pod arctic.pod > "$game/ini/race.ini"
