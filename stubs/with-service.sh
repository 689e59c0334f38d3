#!/bin/bash
# Runs the command given with the video service stand-in started on this machine and the add-in's
# HTTP pointed at it through http_proxy (port: VIDEO_SERVICE_PORT, 8642 when unset); stops the
# service after.
port="${VIDEO_SERVICE_PORT:-8642}"
mono "$(dirname "$0")/VideoService/bin/Debug/net48/VideoService.exe" "$port" &
service=$!
trap 'kill $service' EXIT
until (echo > "/dev/tcp/localhost/$port") 2> /dev/null; do
    kill -0 $service || exit 1
    sleep 0.2
done
http_proxy="http://localhost:$port" "$@"
