# Helpers sourced by start.sh and test.sh: install what is missing, and run a private MariaDB
# (own datadir, socket and port on 127.0.0.1, lower_case_table_names=1) holding src/schema.sql.

instalar() {
  local faltam=()
  command -v mono >/dev/null || faltam+=(mono-complete)
  command -v xvfb-run >/dev/null || faltam+=(xvfb)
  command -v xauth >/dev/null || faltam+=(xauth)
  command -v mariadbd >/dev/null || faltam+=(mariadb-server)
  command -v nc >/dev/null || faltam+=(netcat-openbsd)
  if ((${#faltam[@]})); then
    apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${faltam[@]}" >/dev/null
  fi
}

# db_iniciar PASTA PORTA: starts the server whose data lives in PASTA, unless it already runs.
db_iniciar() {
  local pasta=$(realpath -m "$1") porta=$2
  mkdir -p "$pasta"
  cat > "$pasta/my.cnf" <<CNF
[mysqld]
user=root
datadir=$pasta/data
socket=$pasta/mysqld.sock
pid-file=$pasta/mysqld.pid
log-error=$pasta/mysqld.log
bind-address=127.0.0.1
port=$porta
lower_case_table_names=1
character-set-server=utf8mb4
CNF
  if [[ -f $pasta/mysqld.pid ]] && kill -0 "$(cat "$pasta/mysqld.pid")" 2>/dev/null; then return 0; fi
  if [[ ! -d $pasta/data/mysql ]]; then
    mariadb-install-db --defaults-file="$pasta/my.cnf" --auth-root-authentication-method=normal >/dev/null || return 1
  fi
  setsid mariadbd --defaults-file="$pasta/my.cnf" </dev/null >/dev/null 2>&1 &
  for _ in $(seq 60); do
    mariadb --socket="$pasta/mysqld.sock" -uroot -e 'select 1' >/dev/null 2>&1 && break
    sleep 0.5
  done
  mariadb --socket="$pasta/mysqld.sock" -uroot < "$(dirname "${BASH_SOURCE[0]}")/src/schema.sql"
}

# db_parar PASTA: stops that server by its pid-file.
db_parar() {
  local pid=$(cat "$1/mysqld.pid" 2>/dev/null)
  [[ -n $pid ]] && kill "$pid" && while kill -0 "$pid" 2>/dev/null; do sleep 0.2; done
  return 0
}
