#!/usr/bin/env bash
# Stand-in for the device: a removable FAT drive. Makes a small FAT16 image (dosfstools), mounts
# it with fusefat at DIR.fusefat and shows that at DIR through fatshim.py, which fills fusefat's
# gaps (see there). Its listing follows directory-entry order, as a FAT stick's does. Needs root,
# /dev/fuse and Debian's python3-fusepy.
#   stubs/fatdrive.sh DIR      mount a new, empty FAT drive at DIR
#   stubs/fatdrive.sh -u DIR   unmount it and remove its image
set -eu
if [ "$1" = "-u" ]; then
  fusermount -u "$2"
  fusermount -u "$2.fusefat"
  rmdir "$2.fusefat"
  rm -f "$2.img"
  exit 0
fi
mkdir -p "$1" "$1.fusefat"
rm -f "$1.img"
truncate -s 16M "$1.img"
mkfs.vfat -F 16 "$1.img" >/dev/null
fusefat -o rw+ "$1.img" "$1.fusefat" >/dev/null 2>&1
/usr/bin/python3 "$(dirname "$0")/fatshim.py" "$1.fusefat" "$1"
