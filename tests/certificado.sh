# Certificado de teste (CN=prineTor Teste), feito na hora com openssl e posto com a chave no
# repositório My do usuário no Mono. Util.Assinar abre o repositório "MY": no Windows é o mesmo
# que My; no Mono é outra pasta, então MY vira um link para My.
mkdir -p ~/.config/.mono/certs/My
[ -e ~/.config/.mono/certs/MY ] || ln -s My ~/.config/.mono/certs/MY
if ! certmgr -list -c My 2>/dev/null | grep -q "CN=prineTor Teste"; then
  pasta=$(mktemp -d)
  openssl req -x509 -newkey rsa:2048 -nodes -days 365 -subj "/C=BR/O=prineTor/CN=prineTor Teste" \
    -keyout "$pasta/chave.pem" -out "$pasta/cert.pem" 2>/dev/null
  openssl pkcs12 -export -inkey "$pasta/chave.pem" -in "$pasta/cert.pem" -out "$pasta/cert.pfx" -passout pass:teste \
    -keypbe PBE-SHA1-3DES -certpbe PBE-SHA1-3DES -macalg sha1
  certmgr -add -c -p teste My "$pasta/cert.pfx" >/dev/null
  certmgr -importKey -c -p teste My "$pasta/cert.pfx" >/dev/null
  rm -rf "$pasta"
fi
