#!/usr/bin/env bash
# Builds the viewer and its tests, then runs the tests under Mono inside xvfb-run, with HOME in a
# temporary folder so the settings the tests write never touch the user's.
set -eu
cd "$(dirname "$0")"
dotnet build CHG4S.Tests.vbproj -nologo -v q -clp:ErrorsOnly
home=$(mktemp -d)
trap 'rm -rf "$home"' EXIT
cd bin/Debug/net48
HOME=$home xvfb-run -a -s "-screen 0 1024x768x24" \
  mono xunit.console.exe CHG4S.Tests.dll -noappdomain -parallel none "$@"
