#!/bin/bash
# Builds every project of the repository, then runs every test project under tests/.
# Run it from the repository's root under a display: xvfb-run -a bash tests/run.sh
set -u
export MONO_IOMAP=all MONO_BROWSER_ENGINE=webkit
status=0
log=$(mktemp)
for project in $(find . -path ./tests -prune -o \( -name '*.csproj' -o -name '*.vbproj' \) -print | sort); do
  dotnet build "$project" -nologo -v q || status=1
done
for project in $(find tests \( -name '*.csproj' -o -name '*.vbproj' \) | sort); do
  dotnet test "$project" -nologo | tee -a "$log"
  [ "${PIPESTATUS[0]}" -eq 0 ] || status=1
done
count() { grep -oE "$1: +[0-9]+" "$log" | awk '{ n += $2 } END { print n + 0 }'; }
echo "$(count Passed) passed, $(count Failed) failed"
rm -f "$log"
exit $status
