#!/bin/sh
# Stands in for a Windows machine's fixed drive: starts the built DalriZo.exe in a mount namespace
# (root needed) whose only fixed drive is FOLDER, so the indexer scans FOLDER and not this machine's
# "/" with its /proc, /sys and /dev.
#   run.sh FOLDER [DalriZo arguments]
# DALRIZO_EXE names the program (default: the README's build, /tmp/art/bin/DalriZo/debug/DalriZo.exe).
# The namespace's "/" is an overlay of this machine's: what DalriZo writes outside FOLDER (data
# folder, settings, file registry) is kept between runs in $DALRIZO_STATE/upper (default
# /var/tmp/dalrizo-fixeddrive), e.g. upper/root/.config/Reasonable Software House Ltd/DalriZo 2011.
[ "$(id -u)" = 0 ] || { echo "run.sh: needs root (mount namespace)" >&2; exit 1; }
[ -d "$1" ] || { echo "run.sh: no such folder: $1" >&2; exit 1; }
DRIVE=$(cd "$1" && pwd -P); shift
EXE=$(readlink -f "${DALRIZO_EXE:-/tmp/art/bin/DalriZo/debug/DalriZo.exe}")
STATE=${DALRIZO_STATE:-/var/tmp/dalrizo-fixeddrive}
[ -f "$EXE" ] || { echo "run.sh: DalriZo.exe not found: $EXE" >&2; exit 1; }
mkdir -p "$STATE/upper" "$STATE/work" "$STATE/merged"
export DRIVE EXE STATE
exec unshare -m sh -ec '
mount --make-rprivate /
mount -t overlay overlay -o "lowerdir=/,upperdir=$STATE/upper,workdir=$STATE/work" "$STATE/merged"
for d in proc dev sys; do mount --rbind /$d "$STATE/merged/$d"; done
mount --bind "$DRIVE" "$STATE/merged$DRIVE"
exec chroot "$STATE/merged" env -C "${EXE%/*}" mono "$EXE" "$@"' sh "$@"
