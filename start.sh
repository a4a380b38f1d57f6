#!/usr/bin/env bash
# Starts the exam-server stand-in on 127.0.0.1 and then one of the two programs:
#   ./start.sh practical   PracticalOES (part 005) on its own
#   ./start.sh browser     the secure browser (part 002)
# Builds first when the programs are not built yet. Needs an X display (use xvfb-run on a server).
set -u
cd "$(dirname "$0")"
export MONO_IOMAP=all
port=${EXAM_SERVER_PORT:-5080}
case "${1:-}" in practical|browser) ;; *) echo "usage: $0 practical|browser"; exit 2;; esac
[ -f 005_PracticalOES/src/bin/Debug/net48/PracticalOES.exe ] || dotnet build PracticalOES.sln -nologo -v q -clp:ErrorsOnly || exit 1
mkdir -p run
mono stubs/ExamServer/bin/Debug/net48/ExamServer.exe "$port" run/saved-answers.log &
server=$!
trap 'kill $server 2>/dev/null' EXIT
sleep 1
if [ "$1" = practical ]; then
  mono 005_PracticalOES/src/bin/Debug/net48/PracticalOES.exe
else
  mono 002_SecureBrowserCSVersion/bin/Debug/net48/SecureBrowser.exe "url=http://127.0.0.1:$port/OES/login/eventSelection"
fi
