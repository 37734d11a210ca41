#!/usr/bin/env bash
# Builds FileSortDE and its tests, mounts the FAT stand-in (stubs/fatdrive.sh) and runs the tests
# under Xvfb with the xunit console runner. Run as root (the mount needs /dev/fuse).
set -eu
cd "$(dirname "$0")/.."
dotnet build tests/FileSortDE.Tests/FileSortDE.Tests.vbproj
work=$(mktemp -d)
export FILESORTDE_FAT="$work/fat"
stubs/fatdrive.sh "$FILESORTDE_FAT"
trap 'stubs/fatdrive.sh -u "$FILESORTDE_FAT"; rm -rf "$work"' EXIT
# The test assembly is named by a relative path: the runner changes into its folder, so the
# program's start, which reads the first command-line argument as a folder, finds none.
MONO_IOMAP=all xvfb-run -a -s "-screen 0 1280x1024x24" \
  mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
  tests/FileSortDE.Tests/bin/Debug/net48/FileSortDE.Tests.dll -noshadow -parallel none "$@"
