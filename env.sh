# Sourced by test.sh and start.sh. Starts the SQL Server stand-in (stubs/SqlServer) on
# 127.0.0.1:1433 when nothing answers there; it creates the catalog from LinqLayer's schema script
# when the catalog is new (data in .data/). Then seeds the registry values that the parts build
# their connection from, where they are missing: server localhost, no instance, employee 1.
export MONO_IOMAP=all
mkdir -p out
if ! (exec 3<>/dev/tcp/127.0.0.1/1433) 2>/dev/null; then
  dotnet build stubs/SqlServer/SqlServer.csproj -nologo -v q -o out/sqlserver > out/sqlserver-build.log || { cat out/sqlserver-build.log; exit 1; }
  nohup dotnet out/sqlserver/SqlServer.dll --data .data --schema LinqLayer/src/Schema.sql > out/sqlserver.log 2>&1 &
  for i in $(seq 100); do (exec 3<>/dev/tcp/127.0.0.1/1433) 2>/dev/null && break; sleep 0.2; done
fi
python3 - <<'PY'
import os, xml.sax.saxutils as x
folder = os.path.expanduser("~/.mono/registry/CurrentUser/software/dormetro/secattr")
os.makedirs(folder, exist_ok=True)
path = os.path.join(folder, "values.xml")
text = open(path).read() if os.path.exists(path) else "<values>\n</values>\n"
for name, value in [("SQLServer", "localhost"), ("Database", "OfficeToolsPro"), ("SQLUser", "sa"), ("SQLPass", "sa"), ("EmployeeID", "1")]:
    if 'name="%s"' % name not in text:
        text = text.replace("</values>", '<value name="%s"\ntype="string">%s</value>\n</values>' % (name, x.escape(value)))
open(path, "w").write(text)
PY
