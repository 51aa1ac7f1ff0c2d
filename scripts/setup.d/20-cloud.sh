# 008 RPSCloud: the cloud REST service and the HTTP proxy stand-ins, and the settings the host would
# read from its database, exported for ramvmain and the tests. The service knows one dealer with ten
# licences and one not activated yet.
RPS_CLOUD_PORT=$(free_port)
RPS_PROXY_PORT=$(free_port)
export RPS_CLOUD_URL=http://127.0.0.1:$RPS_CLOUD_PORT RPS_CLOUD_DEALER=dealer1 RPS_CLOUD_PASSWORD=cloud-secret \
    RPS_CLOUD_INACTIVE_DEALER=dealer2 RPS_PROXY_PORT RPS_PROXY_USER=proxyuser RPS_PROXY_PASSWORD=proxy-secret
mono "$ROOT/stubs/CloudService/bin/Debug/net48/CloudService.exe" "$RPS_CLOUD_PORT" \
    "$RPS_CLOUD_DEALER:$RPS_CLOUD_PASSWORD:10" "$RPS_CLOUD_INACTIVE_DEALER:$RPS_CLOUD_PASSWORD:10:inactive" &
mono "$ROOT/stubs/HttpProxy/bin/Debug/net48/HttpProxy.exe" "$RPS_PROXY_PORT" "$RPS_PROXY_USER" "$RPS_PROXY_PASSWORD" &
for port in $RPS_CLOUD_PORT $RPS_PROXY_PORT; do
    until (exec 3<>/dev/tcp/127.0.0.1/$port) 2>/dev/null; do sleep 0.1; done
done
