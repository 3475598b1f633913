#!/usr/bin/env bash
# Starts ScVersionUpForAWS under Mono on this machine with its services (.ci/services):
#   PostgreSQL database scverup with the shipped m_hanyo_m (src/Sql/m_hanyo_m.sql, support number
#   Sc_1234), the SmartCat folders the program finds by default (~/.local/share/GaldenexSystem/SmartCat4
#   with the SmartCat.exe stand-in and its Smartcat.Config.xml, ~/.local/share/WelteVio/SmartCat4 with
#   connect2.txt), and on the local S3 server the bucket and key prefix of src/AwsS3Setting.Config.xml
#   with one sample release (120: a file copied into the SmartCat folder). Arguments go to the program (BATCH=VERCHK, BATCH=AUTO).
set -eu
cd "$(dirname "$0")/.."
. .ci/services
dotnet build 006_SmartCatTools/src/SmartCatTools.vbproj -nologo -v q >/dev/null
dotnet build stubs/SmartCat/SmartCat.vbproj -nologo -v q >/dev/null
export PGPASSWORD=$SC_PGPASSWORD
psql="psql -h $SC_PGHOST -p $SC_PGPORT -U $SC_PGUSER -q"
if ! $psql -d "$SC_PGDATABASE" -tAc "select 1 from pg_database where datname = 'scverup'" | grep -q 1; then
  $psql -d "$SC_PGDATABASE" -c "create database scverup"
  $psql -d scverup -f 006_SmartCatTools/src/Sql/m_hanyo_m.sql
  $psql -d scverup -c "update m_hanyo_m set naiyo1_char = 'Sc_1234' where hanyo_code = 'SUPPORT_KANRI_BANGO'"
fi
data=${XDG_DATA_HOME:-$HOME/.local/share}
apath=$data/GaldenexSystem/SmartCat4 dpath=$data/WelteVio/SmartCat4
mkdir -p "$apath" "$dpath"
cp stubs/SmartCat/bin/Debug/net48/SmartCat.exe "$apath/"
# SmartCat's own settings name its data folder
printf '<WkEntityConfigFile><PathUserSetting>%s</PathUserSetting></WkEntityConfigFile>' "$dpath" > "$apath/Smartcat.Config.xml"
# connect2.txt: the password as TripleDes.vb stores it (3DES-CBC, key 1..24, IV 1..8, upper-case hex)
pw=$(printf '%s' "$SC_PGPASSWORD" | openssl enc -des-ede3-cbc -K 0102030405060708090A0B0C0D0E0F101112131415161718 -iv 0102030405060708 | od -An -tx1 | tr -d ' \n' | tr a-f A-F)
printf 'Server=%s;Port=%s;Database=scverup;Encoding=UTF-8;User Id=%s;Password=%s;\r\n%s|%s|scverup|localhost|%s\r\n' \
  "$SC_PGHOST" "$SC_PGPORT" "$SC_PGUSER" "$pw" "$SC_PGUSER" "$pw" "$SC_PGPORT" > "$dpath/connect2.txt"
python3 - <<'PY'
import boto3, hashlib, io, os, re, zipfile
cfg = open('006_SmartCatTools/src/AwsS3Setting.Config.xml').read()
bucket, prefix = re.search('<BucketName>(.*)</BucketName>', cfg).group(1), re.search('<KeyPrefix>(.*)</KeyPrefix>', cfg).group(1)
s3 = boto3.client('s3', endpoint_url=os.environ['AWS_ENDPOINT_URL_S3'], region_name='us-east-1')
if bucket not in [b['Name'] for b in s3.list_buckets()['Buckets']]:
    s3.create_bucket(Bucket=bucket)
patch = '<WkEntityPatch><ReleaseSeq>120</ReleaseSeq><Version>4.3.1</Version><PatchKey>p120</PatchKey><ReleaseDate>2024/05/01</ReleaseDate><Comment>sample</Comment></WkEntityPatch>'
z = io.BytesIO()
with zipfile.ZipFile(z, 'w') as f:
    f.writestr('readme-4.3.1.txt', 'sample release 4.3.1')
put = lambda key, body: s3.put_object(Bucket=bucket, Key=prefix + '/' + key, Body=body)
put('up-to-date/Sc_1234.xml', patch)
put('list-patches/PatchList.xml', '<WkEntityPatchList><_impDefine>' + patch + '</_impDefine></WkEntityPatchList>')
put('p120/001.zip', z.getvalue())
put('p120/UpdateFileList.XML', '<WkEntityUpdateFileList><_impDefine><WkEntityUpdateFile><ReleaseSeq>120</ReleaseSeq><Version>4.3.1</Version>'
    '<DetailSeq>1</DetailSeq><RefKubun>02</RefKubun><FilePath>001.zip</FilePath><Sha256>' + hashlib.sha256(z.getvalue()).hexdigest() +
    '</Sha256><UpdateKubun>2</UpdateKubun><UpdFolderPath></UpdFolderPath></WkEntityUpdateFile></_impDefine></WkEntityUpdateFileList>')
PY
cd 006_SmartCatTools/src/bin/Debug/net48
if [ -n "${DISPLAY:-}" ]; then exec mono ScVersionUpForAWS.exe "$@"; else exec xvfb-run -a mono ScVersionUpForAWS.exe "$@"; fi
