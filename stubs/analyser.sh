#!/usr/bin/env bash
# Stand-in for the flue-gas analyser, a device that is not rebuilt here. It makes a
# pseudo-terminal in raw mode linked at PORT (default /dev/ttyUSB0, so File > Setup lists it) and
# writes one frame a second to it, built from the channel values given as NAME=VALUE in display
# units (a missing one is 0): binary framing at the program's 1200 baud setting, or ASCII framing
# (ASCII-Mode) with --ascii. Stop it with Ctrl+C.
#
#   stubs/analyser.sh [--ascii] [PORT] [NAME=VALUE ...]
#   names: O2 CO TGAS LAMBDA ETA CO2 STATUS TROOM NO SO2 NO2 CXHY EXT1 .. EXT7
#   example: stubs/analyser.sh O2=10.5 CO=100 TGAS=180 LAMBDA=2 ETA=92.5 CO2=8.1 TROOM=21.5 NO=50
set -eu
ascii=0
port=/dev/ttyUSB0
declare -A wert=()
for arg in "$@"; do
  case $arg in
    --ascii) ascii=1 ;;
    *=*) wert[${arg%%=*}]=${arg#*=} ;;
    *) port=$arg ;;
  esac
done

# The value of channel $1 times $2, rounded to a whole number.
feld() { awk -v x="${wert[$1]:-0}" -v f="$2" 'BEGIN { printf "%d", x * f + (x < 0 ? -0.5 : 0.5) }'; }

# Binary: FF FF, then 38 16-bit big-endian words; word k is field k (unnamed fields are 0).
binaer=(O2:10 CO:1 TGAS:1 LAMBDA:100 ETA:10 CO2:10 STATUS:1 TROOM:10 NO:1 SO2:1 NO2:1 CXHY:1)
for k in $(seq 13 31); do binaer+=(-:0); done
for k in 1 2 3 4 5 6 7; do binaer+=(EXT$k:1); done
# ASCII: CR LF, a 9-character header, then 16 right-aligned decimal fields of 5 characters.
ascii_felder=(O2:10 CO:1 NO:1 NO2:1 TGAS:1 TROOM:1 EXT1:1 EXT2:1 EXT3:1 EXT4:1 EXT5:1 EXT6:1 EXT7:1 SO2:1 CO2:10 ETA:10)

rahmen() {
  local f n
  if [ "$ascii" = 1 ]; then
    printf '\r\n%9s' 1
    for f in "${ascii_felder[@]}"; do printf '%5d' "$(feld "${f%%:*}" "${f#*:}")"; done
  else
    printf '\xff\xff'
    for f in "${binaer[@]}"; do
      n=$(feld "${f%%:*}" "${f#*:}")
      printf "\\x$(printf %02x $((n >> 8 & 255)))\\x$(printf %02x $((n & 255)))"
    done
  fi
}

while true; do rahmen; sleep 1; done | socat -u STDIN "PTY,link=$port,raw,echo=0"
