#!/bin/bash
# Builds the four parts into out/. With "test": also builds every test project and runs it
# under Mono inside Xvfb, then prints the totals as "N passed, N failed".
set -e
cd "$(dirname "$0")"
export LANG=ja_JP.UTF-8 MONO_IOMAP=all
for p in 00?_*/src/*.*proj stubs/*/*.*proj; do
  [ -f "$p" ] || continue
  dotnet build "$p" -c Release -nologo -v q
done
[ "$1" = test ] || exit 0
passed=0; failed=0
for t in 00?_*/tests/*.*proj; do
  dotnet build "$t" -c Release -nologo -v q
  name=$(basename "${t%.*}")
  dir=$(dirname "$t")/bin/Release
  rm -f "$dir/results.xml"
  (cd "$dir" && timeout 1500 xvfb-run -a -s "-screen 0 1280x1024x24" mono xunit.console.exe "$name.dll" -noshadow -parallel none -xml results.xml) || true
  if [ -f "$dir/results.xml" ]; then
    p=$(grep -o '<assembly [^>]*' "$dir/results.xml" | grep -o ' passed="[0-9]*"' | grep -o '[0-9]*')
    f=$(grep -o '<assembly [^>]*' "$dir/results.xml" | grep -o ' failed="[0-9]*"' | grep -o '[0-9]*')
    passed=$((passed + ${p:-0})); failed=$((failed + ${f:-0}))
  else
    echo "no results from $name"; failed=$((failed + 1))
  fi
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]
