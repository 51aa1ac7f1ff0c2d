# The SQL Server stand-in (stubs/SqlServer) on a free port, with database/schema.sql loaded into a
# fresh database. The code takes Setup\ConnectionString as the SQL server name, so it points there.
SQL_PORT=$(free_port)
dotnet "$ROOT/stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll" "$SQL_PORT" "$ROOT/database/schema.sql" >"$RUN/sqlserver.log" 2>&1 &
SQL_PID=$!
until (exec 3<>"/dev/tcp/127.0.0.1/$SQL_PORT") 2>/dev/null; do
    kill -0 $SQL_PID 2>/dev/null || { cat "$RUN/sqlserver.log"; return 1; }
    sleep 0.2
done
python3 "$ROOT/scripts/reg.py" 'HKLM\SOFTWARE\Ixdalin\RPS\Setup' ConnectionString string "127.0.0.1,$SQL_PORT"
