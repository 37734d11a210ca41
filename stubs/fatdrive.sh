#!/usr/bin/env bash
# Stand-in for the device: a removable FAT drive. Makes a small FAT16 image (dosfstools) and
# mounts it with fusefat at the folder given, so FileSortDE has a drive that lists its entries in
# directory-entry order, as a FAT stick does. Needs root and /dev/fuse.
#   stubs/fatdrive.sh DIR      mount a new, empty FAT drive at DIR
#   stubs/fatdrive.sh -u DIR   unmount it and remove its image
set -eu
if [ "$1" = "-u" ]; then
  fusermount -u "$2" 2>/dev/null || umount "$2"
  rm -f "$2.img"
  exit 0
fi
mkdir -p "$1"
rm -f "$1.img"
truncate -s 16M "$1.img"
mkfs.vfat -F 16 "$1.img" >/dev/null
fusefat -o rw+ "$1.img" "$1" >/dev/null 2>&1
