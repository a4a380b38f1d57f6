#!/usr/bin/env bash
# Starts the exam-server stand-in on 127.0.0.1 and then one of the two programs:
#   ./start.sh practical [item]   PracticalOES (part 005) on its own, with the question of item 343992;
#                                 with an item id of stubs/ExamServer/data (e.g. 344003) the stand-in serves
#                                 that item's question and answers as item 343992
#   ./start.sh browser [cyririo|elbezo]
#                                 the secure browser (part 002); with a registration screen's name, the
#                                 RegUI setting names it and the browser opens with that screen
# Builds first when the programs are not built yet. Needs an X display (use xvfb-run on a server).
set -u
cd "$(dirname "$0")"
export MONO_IOMAP=all
port=5080   # the port that the programs' settings name
case "${1:-}" in practical|browser) ;; *) echo "usage: $0 practical|browser"; exit 2;; esac
[ -f 002_SecureBrowserCSVersion/bin/Debug/net48/Secure_Browser_CS_Version.exe ] || dotnet build PracticalOES.sln -nologo -v q -clp:ErrorsOnly || exit 1
mkdir -p run
rm -rf run/server && cp -r stubs/ExamServer/bin/Debug/net48 run/server
if [ "$1" = practical ] && [ -n "${2:-}" ]; then
  [ -d "run/server/data/$2" ] || { echo "no item $2 in stubs/ExamServer/data"; exit 2; }
  rm -rf run/server/data/343992 && cp -r "run/server/data/$2" run/server/data/343992
fi
mono run/server/ExamServer.exe "$port" run/saved-answers.log &
server=$!
# The registration screens reach an exam server on the port of the OESportAppName setting.
mono run/server/ExamServer.exe 2020 run/saved-answers.log &
trap 'kill $server $! 2>/dev/null' EXIT
sleep 1
if [ "$1" = practical ]; then
  mono 005_PracticalOES/src/bin/Debug/net48/PracticalOES.exe
else
  # The browser writes its settings, the url among them, on its first start: each start begins with
  # an empty registry of its own under run/, so the url argument always applies.
  rm -rf run/registry && export MONO_REGISTRY_PATH="$PWD/run/registry"
  if [ -n "${2:-}" ]; then
    # The settings of a first start, with RegUI set as an administrator sets it.
    key=run/registry/LocalMachine/software/cyririo/secure_browser_cs_version
    mkdir -p $key
    {
      echo "<values>"
      for value in PasswordOnClose=false OESportAppName=:2020/OES/ RegUI=$2 OESNavigateURL=http://127.0.0.1:$port/OES/ \
          OESVenueCode= localization=en-US debuggingSubProcess=False ERAportAppName=:2020/ERA/ ERANavigateURL= \
          guidedAccessReq=false Version=1.0.0.0; do
        echo "<value name=\"${value%%=*}\" type=\"string\">${value#*=}</value>"
      done
      echo '<value name="dKey" type="int">1</value>'
      echo "</values>"
    } > $key/values.xml
  fi
  # Other hosts than this machine (the online event lists, the exam servers registered by name) reach
  # the stand-in through the process's proxy.
  http_proxy="http://127.0.0.1:$port" mono 002_SecureBrowserCSVersion/bin/Debug/net48/Secure_Browser_CS_Version.exe "url=http://127.0.0.1:$port/OES/"
fi
