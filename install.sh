#!/usr/bin/env bash
# Installs what NTFSFix needs to build, test and run on Debian: Mono (runs the net48 program) and Xvfb (an X display).
set -e
if ! dpkg -s mono-complete xvfb xauth >/dev/null 2>&1; then
  apt-get update
  DEBIAN_FRONTEND=noninteractive apt-get install -y mono-complete xvfb xauth
fi
