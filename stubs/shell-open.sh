#!/usr/bin/env bash
# Stand-in for Windows' file associations (ShellExecute of a document by its extension).
# Mono 6.8 (Debian) starts a document through Process.Start only when the file itself can be executed: its
# fallback to xdg-open is never reached. So the kernel's binfmt_misc (Debian's binfmt-support) is told to hand
# files ending in .txt and .pdf to xdg-open, which opens them with the desktop's associated program
# (mousepad, mupdf). The documents to open need the executable bit (the shipped manuals have it; chmod +x others).
set -eu
mountpoint -q /proc/sys/fs/binfmt_misc || mount -t binfmt_misc binfmt_misc /proc/sys/fs/binfmt_misc
for ext in txt pdf; do
  update-binfmts --display "visco-open-$ext" >/dev/null 2>&1 ||
    update-binfmts --package visco --install "visco-open-$ext" /usr/bin/xdg-open --extension "$ext"
done
