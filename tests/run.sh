#!/bin/bash
# Builds every part and runs all tests under Mono, the WinForms ones inside Xvfb.
set -e
cd "$(dirname "$0")/.."
dotnet build Suite.sln -nologo -v q
export MONO_IOMAP=all
# Stand-ins that the tests call run beside them and are stopped, by pid, when this script ends.
pids=""
trap 'kill $pids 2>/dev/null' EXIT
mkdir -p run && rm -rf run/webapi
mono stubs/WebApi/bin/Debug/net48/WebApi.exe 18080 run/webapi >run/webapi.out 2>&1 &
pids="$pids $!"
export WEBAPI_URL=http://127.0.0.1:18080 WEBAPI_DIR="$PWD/run/webapi"
for i in $(seq 50); do [ -e run/webapi/requests.log ] && break; sleep 0.2; done
[ -e run/webapi/requests.log ] || { cat run/webapi.out; exit 1; }
rm -rf run/sqldata && mkdir -p run/sqldata
mono stubs/SqlServer/bin/Debug/net48/SqlServer.exe 14330 run/sqldata >run/sqlserver.out 2>&1 &
pids="$pids $!"
export SQLSERVER_PORT=14330 SQLSERVER_DATA="$PWD/run/sqldata"
# Integrated Security: the client's GSSAPI takes an NTLM identity from this file (Debian gss-ntlmssp).
printf 'WORKGROUP:tester:tester\n' >run/ntlm_users && export NTLM_USER_FILE="$PWD/run/ntlm_users"
for i in $(seq 50); do grep -q listening run/sqlserver.out && break; sleep 0.2; done
grep -q listening run/sqlserver.out || { cat run/sqlserver.out; exit 1; }
status=0
for dll in tests/*/bin/Debug/net48/*.Tests.dll; do
  (cd "$(dirname "$dll")" && xvfb-run -a mono xunit.console.exe "$(basename "$dll")" -noappdomain -parallel none) || status=1
done
exit $status
