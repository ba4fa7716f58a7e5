#!/usr/bin/env bash
# Builds DORSANIA and its tests, loads a fresh test database (.ci/db) and runs the tests
# under Mono (and Xvfb where there is no display), in the Guatemalan culture (es-GT) the program
# is made for. Ends with "N passed, N failed".
set -uo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all FONTCONFIG_FILE=$PWD/.ci/fonts.conf DORSANIA_DB=${DORSANIA_DB:-dorsania_test}
dotnet build -nologo -v:q tests/DORSANIA.Tests/DORSANIA.Tests.vbproj || exit 1
.ci/db "$DORSANIA_DB" || exit 1
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
x=(); [ -z "${DISPLAY:-}" ] && x=(xvfb-run -a -s "-screen 0 1280x1024x24")
rm -f /tmp/dorsania-tests-$DORSANIA_DB.xml
timeout -k 10 ${TEST_TIMEOUT:-2700} "${x[@]}" env LANG=es_GT.UTF-8 mono "$runner" tests/DORSANIA.Tests/bin/Debug/DORSANIA.Tests.dll -noshadow -xml /tmp/dorsania-tests-$DORSANIA_DB.xml "$@"
rc=$?
python3 - <<'PY'
import os, xml.etree.ElementTree as E
try:
    a = E.parse('/tmp/dorsania-tests-%s.xml' % os.environ['DORSANIA_DB']).getroot().find('assembly')
    print(f"{int(a.get('passed'))} passed, {int(a.get('failed')) + int(a.get('errors', 0))} failed")
except Exception as e:
    print('0 passed, 1 failed  (no test results: %s)' % e)
PY
exit $rc
