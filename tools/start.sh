#!/usr/bin/env bash
# Starts the import page on 127.0.0.1 and prints its URL: builds App.dll, lays out the site with a
# new database (schema plus stubs' sample rows), starts the directory stand-in, the FastCGI server
# and nginx. RUN_DIR (default run/) and PORT (default 8080) let a second copy run beside it.
set -euo pipefail
root=$(cd "$(dirname "$0")/.." && pwd)
run=${RUN_DIR:-$root/run}
port=${PORT:-8080}
site=$run/site
export MONO_IOMAP=all

bash "$root/tools/stop.sh" "$run" > /dev/null 2>&1 || true
mkdir -p "$run"
dotnet build "$root/src/App.vbproj" -nologo -v q > "$run/build.log" 2>&1 || { cat "$run/build.log"; exit 1; }
rm -rf "$site"
mkdir -p "$site/bin" "$site/App_Data" "$site/admin/passwordresetportal/users"
cp "$root/src/bin/App.dll" "$site/bin/"
cp "$root/src/web.config" "$site/"
cp -r "$root/src/error" "$site/"
cp "$root/src/default.aspx" "$site/admin/passwordresetportal/users/"
# Tells the host that the site is precompiled and that ASP.global_asax, in App.dll, is its
# application class.
echo '<precompiledApp version="2" updatable="true" />' > "$site/PrecompiledApp.config"
echo '<preserve resultType="8" virtualPath="/global.asax" assembly="App" type="ASP.global_asax" />' > "$site/bin/App_global.asax.compiled"
cat "$root/src/App_Data/schema.sql" "$root/stubs/directory/sample-data.sql" | sqlite3 "$site/App_Data/portal.db"

bash "$root/stubs/directory/start.sh" "$root/run/directory"

nohup fastcgi-mono-server4 /applications=/:"$site" /socket=tcp:127.0.0.1:$((port + 1000)) > "$run/fastcgi.log" 2>&1 &
echo $! > "$run/fastcgi.pid"
cat > "$run/nginx.conf" <<CONF
pid $run/nginx.pid;
error_log $run/nginx-error.log;
events {}
http {
    access_log off;
    server {
        listen 127.0.0.1:$port;
        root $site;
        location ^~ /error/ { types {} default_type text/html; }
        location = /admin/passwordresetportal/users/default.aspx { types {} default_type text/html; }
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_param PATH_INFO "";
            fastcgi_pass 127.0.0.1:$((port + 1000));
        }
    }
}
CONF
nginx -p "$run" -c "$run/nginx.conf"

url=http://127.0.0.1:$port/admin/passwordresetportal/users/importad.aspx
for i in $(seq 60); do
    case $(curl -s -o /dev/null -w '%{http_code}' "$url") in 000|502) sleep 1 ;; *) break ;; esac
done
echo "$url"
