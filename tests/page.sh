#!/bin/bash
# Requests the page _Default through its real host, with the stand-in site up, and checks what it
# streams and saves.
set -e
cd "$(dirname "$0")/.."
web=src/progressbar
rm -rf $web/UpFiles
./serve-page > /dev/null
trap 'kill $(cat /tmp/progressbar-host/*.pid)' EXIT
page=$(curl -sf --retry 30 --retry-connrefused --retry-delay 1 http://127.0.0.1:8080/_Default.aspx)
template=$(iconv -f gb2312 -t utf-8 $web/GatherProgress.htm)
expected="$template
<script>showLog('开始采集：http://127.0.0.1:8081/list.htm');</script>\
<script>showLog('采集：http://127.0.0.1:8081/a1.htm');</script>\
<script>showInfo('成功采集：1、第一篇文章');</script>\
<script>showLog('采集：http://127.0.0.1:8081/a2.htm');</script>\
<script>showInfo('成功采集：2、It\u0027s 第二篇');</script>\
<script>showLog('采集完成：2');</script><form "
[[ $page == "$expected"* ]] || { echo "unexpected page:"; echo "$page"; exit 1; }
cmp $web/UpFiles/1.htm stubs/site/a1.htm
cmp $web/UpFiles/2.htm stubs/site/a2.htm
echo "page test passed"
